' Defines the data classes that the .NET XmlSerializer maps to and from the accounting-list XML
' types of the web service: accounts, their per-context localizations, expense categories with
' rate lists, and currencies. Each class only holds state in private fields behind pass-through
' properties, and serialization attributes decide the XML shape. Value-typed members are paired
' with an XmlIgnore'd "Specified" flag, which the serializer reads to decide whether the element
' is written and sets when the element is present on input. Reference-typed members (strings,
' RecordRef, arrays, nested lists) need no flag because Nothing is omitted. The two list wrapper
' classes start with replaceAll set to True, matching their DefaultValue, so that attribute is
' only emitted when a caller sets it to False.
Option Strict On
Option Explicit On


Namespace com.netsuite.webservices
    
    ''' <summary>
    ''' An account record; it derives from Record, so it can be passed wherever a Record is
    ''' expected. The attributes mark it serializable, tell the debugger to step over its trivial
    ''' accessors, make designers open it as code, and place its XML type in the accounting-lists
    ''' namespace that the element names below are written in.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Public Class Account
        Inherits RalleBex.com.netsuite.webservices.Record
        
        ''' <summary>
        ''' Holds the account type; being an enum it can never be Nothing, so on its own it cannot
        ''' say whether a value was chosen, and acctTypeFieldSpecified does that.
        ''' </summary>
        Private acctTypeField As AccountType
        
        ''' <summary>
        ''' Serializer convention: a Boolean property named after another property plus "Specified"
        ''' controls that property. When False the acctType element is left out of the XML entirely,
        ''' even if acctTypeField holds a meaningful value; after reading XML it is True only if the
        ''' element was present.
        ''' </summary>
        Private acctTypeFieldSpecified As Boolean
        
        ''' <summary>
        ''' RecordRef members need no flag: a value of Nothing leaves the element out, any instance
        ''' is written as a nested record reference.
        ''' </summary>
        Private unitsTypeField As RecordRef
        
        Private unitField As RecordRef
        
        ''' <summary>
        ''' A Nothing string is omitted, but an empty string is still written as an empty element,
        ''' so "" and Nothing are not interchangeable when sending.
        ''' </summary>
        Private acctNumberField As String
        
        Private acctNameField As String
        
        Private legalNameField As String
        
        ''' <summary>
        ''' Boolean defaults to False, which is indistinguishable from an explicit False without
        ''' includeChildrenFieldSpecified.
        ''' </summary>
        Private includeChildrenField As Boolean
        
        Private includeChildrenFieldSpecified As Boolean
        
        Private currencyField As RecordRef
        
        ''' <summary>
        ''' Unlike Currency.exchangeRate, which is a Double with a Specified flag, this rate is a
        ''' String, so it is sent verbatim and its presence is governed only by whether it is
        ''' Nothing.
        ''' </summary>
        Private exchangeRateField As String
        
        ''' <summary>
        ''' Paired with generalRateFieldSpecified; the rate is written only when that flag is True.
        ''' </summary>
        Private generalRateField As ConsolidatedRate
        
        Private generalRateFieldSpecified As Boolean
        
        Private parentField As RecordRef
        
        ''' <summary>
        ''' Same flag pairing as generalRate, with cashFlowRateFieldSpecified.
        ''' </summary>
        Private cashFlowRateField As ConsolidatedRate
        
        Private cashFlowRateFieldSpecified As Boolean
        
        Private billableExpensesAcctField As RecordRef
        
        Private deferralAcctField As RecordRef
        
        Private descriptionField As String
        
        ''' <summary>
        ''' A Long defaults to 0, so without curDocNumFieldSpecified a deliberate 0 and "not set"
        ''' would look alike.
        ''' </summary>
        Private curDocNumField As Long
        
        Private curDocNumFieldSpecified As Boolean
        
        ''' <summary>
        ''' The isInactive value and its flag travel together: setting isInactive = True alone sends
        ''' nothing, since isInactiveFieldSpecified is still False.
        ''' </summary>
        Private isInactiveField As Boolean
        
        Private isInactiveFieldSpecified As Boolean
        
        Private departmentField As RecordRef
        
        Private classField As RecordRef
        
        Private locationField As RecordRef
        
        ''' <summary>
        ''' Serialized as a wrapper element named after the property containing one recordRef child
        ''' per entry in the core platform namespace; a Nothing array omits the wrapper altogether,
        ''' while an empty array writes an empty wrapper.
        ''' </summary>
        Private restrictToAccountingBookListField() As RecordRef
        
        Private inventoryField As Boolean
        
        Private inventoryFieldSpecified As Boolean
        
        Private eliminateField As Boolean
        
        Private eliminateFieldSpecified As Boolean
        
        ''' <summary>
        ''' Same wrapped-array shape as restrictToAccountingBookList: a subsidiaryList element
        ''' holding recordRef children.
        ''' </summary>
        Private subsidiaryListField() As RecordRef
        
        Private category1099miscField As RecordRef
        
        ''' <summary>
        ''' A nested wrapper object rather than an array, so it also carries the replaceAll
        ''' attribute defined on AccountLocalizationsList.
        ''' </summary>
        Private localizationsListField As AccountLocalizationsList
        
        ''' <summary>
        ''' Example: setting openingBalance = 1500.0 while openingBalanceFieldSpecified stays False
        ''' produces no openingBalance element; after reading XML without the element this field
        ''' reads 0.0 and the flag False.
        ''' </summary>
        Private openingBalanceField As Double
        
        Private openingBalanceFieldSpecified As Boolean
        
        ''' <summary>
        ''' Date is a value type, so the Date's default value is what is read back when
        ''' tranDateFieldSpecified is False; check the flag before trusting the value.
        ''' </summary>
        Private tranDateField As Date
        
        Private tranDateFieldSpecified As Boolean
        
        Private revalueField As Boolean
        
        Private revalueFieldSpecified As Boolean
        
        ''' <summary>
        ''' Custom field values are written inside a customFieldList wrapper as customField elements
        ''' in the core namespace; the element type of each entry is decided by its runtime
        ''' CustomFieldRef subtype.
        ''' </summary>
        Private customFieldListField() As CustomFieldRef
        
        ''' <summary>
        ''' Both ids are written as XML attributes on the record element rather than child elements;
        ''' a Nothing id omits the attribute.
        ''' </summary>
        Private internalIdField As String
        
        Private externalIdField As String
        
        '''<remarks/>
        Public Property acctType() As AccountType
            Get
                ' Accessors here neither validate nor convert; what is stored is exactly what the
                ' serializer writes.
                Return Me.acctTypeField
            End Get
            Set
                ' Assigning a value does not set acctTypeSpecified; callers building a request
                ' must set both.
                Me.acctTypeField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property acctTypeSpecified() As Boolean
            Get
                ' XmlIgnore keeps the flag itself out of the XML; it exists only to steer the
                ' serializer.
                Return Me.acctTypeFieldSpecified
            End Get
            Set
                ' Setting this to True without assigning acctType sends the enum's default member.
                Me.acctTypeFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property unitsType() As RecordRef
            Get
                Return Me.unitsTypeField
            End Get
            Set
                ' Stores the reference as given; later changes to the same RecordRef object show
                ' up in what is serialized.
                Me.unitsTypeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property unit() As RecordRef
            Get
                Return Me.unitField
            End Get
            Set
                Me.unitField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property acctNumber() As String
            Get
                Return Me.acctNumberField
            End Get
            Set
                Me.acctNumberField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property acctName() As String
            Get
                Return Me.acctNameField
            End Get
            Set
                Me.acctNameField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property legalName() As String
            Get
                Return Me.legalNameField
            End Get
            Set
                Me.legalNameField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property includeChildren() As Boolean
            Get
                ' Returns the raw Boolean; read includeChildrenSpecified first, because False is
                ' also what an absent element yields.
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
        Public Property currency() As RecordRef
            Get
                Return Me.currencyField
            End Get
            Set
                Me.currencyField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property exchangeRate() As String
            Get
                ' No parsing happens here; the string is passed through as text.
                Return Me.exchangeRateField
            End Get
            Set
                Me.exchangeRateField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property generalRate() As ConsolidatedRate
            Get
                Return Me.generalRateField
            End Get
            Set
                Me.generalRateField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property generalRateSpecified() As Boolean
            Get
                Return Me.generalRateFieldSpecified
            End Get
            Set
                Me.generalRateFieldSpecified = value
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
        Public Property cashFlowRate() As ConsolidatedRate
            Get
                Return Me.cashFlowRateField
            End Get
            Set
                Me.cashFlowRateField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property cashFlowRateSpecified() As Boolean
            Get
                Return Me.cashFlowRateFieldSpecified
            End Get
            Set
                Me.cashFlowRateFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property billableExpensesAcct() As RecordRef
            Get
                Return Me.billableExpensesAcctField
            End Get
            Set
                Me.billableExpensesAcctField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property deferralAcct() As RecordRef
            Get
                Return Me.deferralAcctField
            End Get
            Set
                Me.deferralAcctField = value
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
        Public Property curDocNum() As Long
            Get
                ' Returns 0 both for an explicit zero and an absent element; curDocNumSpecified
                ' tells them apart.
                Return Me.curDocNumField
            End Get
            Set
                Me.curDocNumField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property curDocNumSpecified() As Boolean
            Get
                Return Me.curDocNumFieldSpecified
            End Get
            Set
                Me.curDocNumFieldSpecified = value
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
                ' The property name is bracketed because Class is a Visual Basic keyword; the XML
                ' element name is still "class".
                Return Me.classField
            End Get
            Set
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
        Public Property restrictToAccountingBookList() As RecordRef()
            Get
                ' Returns the stored array itself, not a copy, so changing its elements changes
                ' this record's serialized content.
                Return Me.restrictToAccountingBookListField
            End Get
            Set
                ' Replacing the array is the way to add or remove entries, since arrays have a
                ' fixed length.
                Me.restrictToAccountingBookListField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property inventory() As Boolean
            Get
                Return Me.inventoryField
            End Get
            Set
                Me.inventoryField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property inventorySpecified() As Boolean
            Get
                Return Me.inventoryFieldSpecified
            End Get
            Set
                Me.inventoryFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property eliminate() As Boolean
            Get
                Return Me.eliminateField
            End Get
            Set
                Me.eliminateField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property eliminateSpecified() As Boolean
            Get
                Return Me.eliminateFieldSpecified
            End Get
            Set
                Me.eliminateFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlArrayItemAttribute("recordRef", [Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com", IsNullable:=false)>  _
        Public Property subsidiaryList() As RecordRef()
            Get
                ' Same shared-array behavior as restrictToAccountingBookList: the caller and this
                ' record hold one array.
                Return Me.subsidiaryListField
            End Get
            Set
                Me.subsidiaryListField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property category1099misc() As RecordRef
            Get
                Return Me.category1099miscField
            End Get
            Set
                Me.category1099miscField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property localizationsList() As AccountLocalizationsList
            Get
                ' Nothing here omits the localizationsList element; an instance is written with
                ' its replaceAll attribute only if that is False.
                Return Me.localizationsListField
            End Get
            Set
                Me.localizationsListField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property openingBalance() As Double
            Get
                Return Me.openingBalanceField
            End Get
            Set
                ' Only stored; it is serialized only if openingBalanceSpecified is also True.
                Me.openingBalanceField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property openingBalanceSpecified() As Boolean
            Get
                Return Me.openingBalanceFieldSpecified
            End Get
            Set
                Me.openingBalanceFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property tranDate() As Date
            Get
                ' Meaningful only when tranDateSpecified is True.
                Return Me.tranDateField
            End Get
            Set
                Me.tranDateField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property tranDateSpecified() As Boolean
            Get
                Return Me.tranDateFieldSpecified
            End Get
            Set
                Me.tranDateFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property revalue() As Boolean
            Get
                Return Me.revalueField
            End Get
            Set
                Me.revalueField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property revalueSpecified() As Boolean
            Get
                Return Me.revalueFieldSpecified
            End Get
            Set
                Me.revalueFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlArrayItemAttribute("customField", [Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com", IsNullable:=false)>  _
        Public Property customFieldList() As CustomFieldRef()
            Get
                ' Returns the shared array; entries are not copied.
                Return Me.customFieldListField
            End Get
            Set
                Me.customFieldListField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property internalId() As String
            Get
                ' Read back from the internalId attribute when XML is deserialized; Nothing if the
                ' attribute was absent.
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
    Public Class AccountLocalizationsList
        
        ''' <summary>
        ''' Each entry is written directly inside the list element as an accountLocalizations
        ''' element, with no extra wrapper, because the property uses XmlElement rather than
        ''' XmlArrayItem.
        ''' </summary>
        Private accountLocalizationsField() As AccountLocalizations
        
        ''' <summary>
        ''' Stays True unless a caller changes it, because the constructor sets it.
        ''' </summary>
        Private replaceAllField As Boolean
        
        '''<remarks/>
        Public Sub New()
            ' Runs the base Object constructor before fields are set.
            MyBase.New
            ' Starting at True makes a fresh instance equal to the declared DefaultValue(true);
            ' the serializer then omits the attribute, and when reading XML without it the value
            ' stays True instead of falling back to Boolean's False.
            Me.replaceAllField = true
        End Sub
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("accountLocalizations")>  _
        Public Property accountLocalizations() As AccountLocalizations()
            Get
                ' A Nothing or empty array writes no child elements, leaving just the
                ' accountLocalizations list element.
                Return Me.accountLocalizationsField
            End Get
            Set
                ' Assigning Nothing clears the entries but does not touch replaceAll.
                Me.accountLocalizationsField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute(),  _
         System.ComponentModel.DefaultValueAttribute(true)>  _
        Public Property replaceAll() As Boolean
            Get
                ' Because of DefaultValue(true) the serializer skips the attribute whenever this
                ' is True, so only replaceAll="false" ever appears in output.
                Return Me.replaceAllField
            End Get
            Set
                ' Example: setting False yields replaceAll="false" on the element; setting True
                ' again removes the attribute from the output.
                Me.replaceAllField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Public Class AccountLocalizations
        
        ''' <summary>
        ''' One localized set of account number, name and legal name; every member except locale is
        ''' a reference type and is omitted when Nothing.
        ''' </summary>
        Private accountingContextField As RecordRef
        
        Private acctNumberField As String
        
        Private acctNameField As String
        
        Private legalNameField As String
        
        ''' <summary>
        ''' The locale enum is sent only when localeFieldSpecified is True, so a localization with
        ''' the flag False carries no locale element.
        ''' </summary>
        Private localeField As Language
        
        Private localeFieldSpecified As Boolean
        
        '''<remarks/>
        Public Property accountingContext() As RecordRef
            Get
                ' Returns the stored reference with no copying.
                Return Me.accountingContextField
            End Get
            Set
                Me.accountingContextField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property acctNumber() As String
            Get
                Return Me.acctNumberField
            End Get
            Set
                Me.acctNumberField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property acctName() As String
            Get
                Return Me.acctNameField
            End Get
            Set
                Me.acctNameField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property legalName() As String
            Get
                Return Me.legalNameField
            End Get
            Set
                Me.legalNameField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property locale() As Language
            Get
                ' Returns the enum's default member when no locale was read; check
                ' localeSpecified.
                Return Me.localeField
            End Get
            Set
                Me.localeField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property localeSpecified() As Boolean
            Get
                Return Me.localeFieldSpecified
            End Get
            Set
                ' Must be set True alongside locale for the value to be written.
                Me.localeFieldSpecified = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Public Class ExpenseCategory
        Inherits RalleBex.com.netsuite.webservices.Record
        
        ''' <summary>
        ''' Reference-typed expense category fields: Nothing omits each element.
        ''' </summary>
        Private customFormField As RecordRef
        
        Private nameField As String
        
        Private descriptionField As String
        
        Private expenseAcctField As RecordRef
        
        ''' <summary>
        ''' isInactive, rateRequired and defaultRate each pair with a Specified flag below, because
        ''' a Boolean or Double alone cannot express "not sent".
        ''' </summary>
        Private isInactiveField As Boolean
        
        Private isInactiveFieldSpecified As Boolean
        
        Private rateRequiredField As Boolean
        
        Private rateRequiredFieldSpecified As Boolean
        
        ''' <summary>
        ''' Wrapped as a subsidiaryList element of core-namespace recordRef children, like
        ''' Account.subsidiaryList.
        ''' </summary>
        Private subsidiaryListField() As RecordRef
        
        ''' <summary>
        ''' Example: defaultRate = 25.5 with defaultRateFieldSpecified True writes the element; with
        ''' the flag False nothing is written and the 25.5 stays local.
        ''' </summary>
        Private defaultRateField As Double
        
        Private defaultRateFieldSpecified As Boolean
        
        ''' <summary>
        ''' A wrapper object like AccountLocalizationsList, carrying its own replaceAll attribute.
        ''' </summary>
        Private ratesListField As ExpenseCategoryRatesList
        
        ''' <summary>
        ''' Nothing omits the translationsList element.
        ''' </summary>
        Private translationsListField As TranslationList
        
        ''' <summary>
        ''' Custom fields use the same customFieldList/customField wrapping as on Account.
        ''' </summary>
        Private customFieldListField() As CustomFieldRef
        
        Private internalIdField As String
        
        Private externalIdField As String
        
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
        Public Property name() As String
            Get
                Return Me.nameField
            End Get
            Set
                Me.nameField = value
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
        Public Property expenseAcct() As RecordRef
            Get
                ' Returns the shared RecordRef instance.
                Return Me.expenseAcctField
            End Get
            Set
                Me.expenseAcctField = value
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
        Public Property rateRequired() As Boolean
            Get
                ' A False here is ambiguous until rateRequiredSpecified is checked.
                Return Me.rateRequiredField
            End Get
            Set
                Me.rateRequiredField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property rateRequiredSpecified() As Boolean
            Get
                Return Me.rateRequiredFieldSpecified
            End Get
            Set
                Me.rateRequiredFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlArrayItemAttribute("recordRef", [Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com", IsNullable:=false)>  _
        Public Property subsidiaryList() As RecordRef()
            Get
                ' Returns the stored array, not a copy.
                Return Me.subsidiaryListField
            End Get
            Set
                Me.subsidiaryListField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property defaultRate() As Double
            Get
                ' Reads 0.0 when defaultRateSpecified is False after deserialization.
                Return Me.defaultRateField
            End Get
            Set
                Me.defaultRateField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property defaultRateSpecified() As Boolean
            Get
                Return Me.defaultRateFieldSpecified
            End Get
            Set
                Me.defaultRateFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property ratesList() As ExpenseCategoryRatesList
            Get
                ' Nothing here means no rates element was read or will be written.
                Return Me.ratesListField
            End Get
            Set
                Me.ratesListField = value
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
                Me.customFieldListField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property internalId() As String
            Get
                ' Serialized as the internalId attribute, not as a child element.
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
    Public Class ExpenseCategoryRatesList
        
        ''' <summary>
        ''' The rates are written directly inside the list element as expenseCategoryRates elements,
        ''' with no extra wrapper.
        ''' </summary>
        Private expenseCategoryRatesField() As ExpenseCategoryRates
        
        ''' <summary>
        ''' Same replaceAll rule as AccountLocalizationsList: True is the default and is never
        ''' written.
        ''' </summary>
        Private replaceAllField As Boolean
        
        '''<remarks/>
        Public Sub New()
            ' Runs the base Object constructor first.
            MyBase.New
            ' Keeps a new instance equal to DefaultValue(true), so the attribute is omitted and a
            ' missing attribute on input reads as True.
            Me.replaceAllField = true
        End Sub
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("expenseCategoryRates")>  _
        Public Property expenseCategoryRates() As ExpenseCategoryRates()
            Get
                ' Returns the same array instance that is stored.
                Return Me.expenseCategoryRatesField
            End Get
            Set
                Me.expenseCategoryRatesField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute(),  _
         System.ComponentModel.DefaultValueAttribute(true)>  _
        Public Property replaceAll() As Boolean
            Get
                ' True is never serialized; only False produces an attribute.
                Return Me.replaceAllField
            End Get
            Set
                ' Setting False makes replaceAll="false" appear in the output.
                Me.replaceAllField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Public Class Currency
        Inherits RalleBex.com.netsuite.webservices.Record
        
        ''' <summary>
        ''' name, symbol, displaySymbol and formatSample are plain strings with no flags: Nothing
        ''' omits them, and an empty string is sent as an empty element.
        ''' </summary>
        Private nameField As String
        
        Private symbolField As String
        
        ''' <summary>
        ''' Every Boolean, Double and enum in Currency has a matching Specified flag, so none is
        ''' sent unless its flag is True.
        ''' </summary>
        Private isBaseCurrencyField As Boolean
        
        Private isBaseCurrencyFieldSpecified As Boolean
        
        Private isInactiveField As Boolean
        
        Private isInactiveFieldSpecified As Boolean
        
        ''' <summary>
        ''' overrideCurrencyFormat travels with overrideCurrencyFormatFieldSpecified like every
        ''' other flagged member.
        ''' </summary>
        Private overrideCurrencyFormatField As Boolean
        
        Private overrideCurrencyFormatFieldSpecified As Boolean
        
        ''' <summary>
        ''' Kept separate from symbolField; each is serialized as its own element.
        ''' </summary>
        Private displaySymbolField As String
        
        ''' <summary>
        ''' An enum; written only when symbolPlacementFieldSpecified is True.
        ''' </summary>
        Private symbolPlacementField As CurrencySymbolPlacement
        
        Private symbolPlacementFieldSpecified As Boolean
        
        ''' <summary>
        ''' This locale uses CurrencyLocale, a different type from the Language used by
        ''' AccountLocalizations.locale.
        ''' </summary>
        Private localeField As CurrencyLocale
        
        Private localeFieldSpecified As Boolean
        
        Private formatSampleField As String
        
        ''' <summary>
        ''' A Double here, unlike the String exchangeRate on Account. Example: exchangeRate = 0.0
        ''' with exchangeRateFieldSpecified True writes a zero; with the flag False no element is
        ''' written.
        ''' </summary>
        Private exchangeRateField As Double
        
        Private exchangeRateFieldSpecified As Boolean
        
        ''' <summary>
        ''' An enum gated by fxRateUpdateTimezoneFieldSpecified.
        ''' </summary>
        Private fxRateUpdateTimezoneField As CurrencyFxRateUpdateTimezone
        
        Private fxRateUpdateTimezoneFieldSpecified As Boolean
        
        ''' <summary>
        ''' inclInFxRateUpdates travels with inclInFxRateUpdatesFieldSpecified.
        ''' </summary>
        Private inclInFxRateUpdatesField As Boolean
        
        Private inclInFxRateUpdatesFieldSpecified As Boolean
        
        ''' <summary>
        ''' An enum gated by currencyPrecisionFieldSpecified.
        ''' </summary>
        Private currencyPrecisionField As CurrencyCurrencyPrecision
        
        Private currencyPrecisionFieldSpecified As Boolean
        
        ''' <summary>
        ''' Written as XML attributes on the currency element; Nothing omits each.
        ''' </summary>
        Private internalIdField As String
        
        Private externalIdField As String
        
        '''<remarks/>
        Public Property name() As String
            Get
                Return Me.nameField
            End Get
            Set
                Me.nameField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property symbol() As String
            Get
                Return Me.symbolField
            End Get
            Set
                Me.symbolField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property isBaseCurrency() As Boolean
            Get
                ' Returns False both for an explicit False and an absent element;
                ' isBaseCurrencySpecified decides.
                Return Me.isBaseCurrencyField
            End Get
            Set
                Me.isBaseCurrencyField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property isBaseCurrencySpecified() As Boolean
            Get
                Return Me.isBaseCurrencyFieldSpecified
            End Get
            Set
                Me.isBaseCurrencyFieldSpecified = value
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
        Public Property overrideCurrencyFormat() As Boolean
            Get
                Return Me.overrideCurrencyFormatField
            End Get
            Set
                Me.overrideCurrencyFormatField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property overrideCurrencyFormatSpecified() As Boolean
            Get
                Return Me.overrideCurrencyFormatFieldSpecified
            End Get
            Set
                Me.overrideCurrencyFormatFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property displaySymbol() As String
            Get
                Return Me.displaySymbolField
            End Get
            Set
                Me.displaySymbolField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property symbolPlacement() As CurrencySymbolPlacement
            Get
                ' Returns the enum's default member if nothing was read.
                Return Me.symbolPlacementField
            End Get
            Set
                Me.symbolPlacementField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property symbolPlacementSpecified() As Boolean
            Get
                Return Me.symbolPlacementFieldSpecified
            End Get
            Set
                Me.symbolPlacementFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property locale() As CurrencyLocale
            Get
                Return Me.localeField
            End Get
            Set
                Me.localeField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property localeSpecified() As Boolean
            Get
                Return Me.localeFieldSpecified
            End Get
            Set
                Me.localeFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property formatSample() As String
            Get
                Return Me.formatSampleField
            End Get
            Set
                Me.formatSampleField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property exchangeRate() As Double
            Get
                ' Reads 0.0 when exchangeRateSpecified is False.
                Return Me.exchangeRateField
            End Get
            Set
                ' Only stored; exchangeRateSpecified must also be True for it to be sent.
                Me.exchangeRateField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property exchangeRateSpecified() As Boolean
            Get
                Return Me.exchangeRateFieldSpecified
            End Get
            Set
                Me.exchangeRateFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property fxRateUpdateTimezone() As CurrencyFxRateUpdateTimezone
            Get
                ' Meaningful only when fxRateUpdateTimezoneSpecified is True.
                Return Me.fxRateUpdateTimezoneField
            End Get
            Set
                Me.fxRateUpdateTimezoneField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property fxRateUpdateTimezoneSpecified() As Boolean
            Get
                Return Me.fxRateUpdateTimezoneFieldSpecified
            End Get
            Set
                Me.fxRateUpdateTimezoneFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property inclInFxRateUpdates() As Boolean
            Get
                Return Me.inclInFxRateUpdatesField
            End Get
            Set
                Me.inclInFxRateUpdatesField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property inclInFxRateUpdatesSpecified() As Boolean
            Get
                Return Me.inclInFxRateUpdatesFieldSpecified
            End Get
            Set
                Me.inclInFxRateUpdatesFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property currencyPrecision() As CurrencyCurrencyPrecision
            Get
                ' Meaningful only when currencyPrecisionSpecified is True.
                Return Me.currencyPrecisionField
            End Get
            Set
                Me.currencyPrecisionField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property currencyPrecisionSpecified() As Boolean
            Get
                Return Me.currencyPrecisionFieldSpecified
            End Get
            Set
                Me.currencyPrecisionFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property internalId() As String
            Get
                ' Filled from the internalId attribute on deserialization.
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
                ' Filled from the externalId attribute; Nothing if that attribute was absent.
                Return Me.externalIdField
            End Get
            Set
                Me.externalIdField = value
            End Set
        End Property
    End Class
    
End Namespace
