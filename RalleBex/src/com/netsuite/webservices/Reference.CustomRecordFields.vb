' Defines plain data classes that XmlSerializer maps to and from elements of the customization
' setup namespace, so custom record field definitions can travel in SOAP messages.
' CustomRecordCustomField is the outer shape. It holds references to list wrappers, and each
' wrapper holds an array of entries (role, department or sub access, translations, or filters)
' plus a replaceAll attribute. No property does more than read or write its backing field, so
' nothing here validates input. For each value-type member, a paired Specified flag decides
' whether its element is written at all, so callers must set that flag as well as the value.
Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace com.netsuite.webservices
    
    ''' <summary>
    ''' Serializable also allows runtime serialization, and DebuggerStepThrough makes the debugger
    ''' skip these one-line accessors. XmlTypeAttribute qualifies the serialized type in the
    ''' customization namespace. Each instance pairs a role reference with an access level and a
    ''' search level.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:customization_2023_2.setup.webservices.netsuite.com")>  _
    Public Class CustomFieldRoleAccess
        
        ''' <summary>
        ''' RecordRef is a reference type, so it needs no Specified flag: when this is left Nothing,
        ''' XmlSerializer writes no role element.
        ''' </summary>
        Private roleField As com.netsuite.webservices.RecordRef
        
        Private accessLevelField As com.netsuite.webservices.CustomizationAccessLevel
        
        ''' <summary>
        ''' Starts False, so a newly built entry omits accessLevel from the XML even though the enum
        ''' field holds a value. Set it True to send that value.
        ''' </summary>
        Private accessLevelFieldSpecified As Boolean
        
        Private searchLevelField As com.netsuite.webservices.CustomizationSearchLevel
        
        Private searchLevelFieldSpecified As Boolean
        
        Public Property role() As com.netsuite.webservices.RecordRef
            Get
                Return Me.roleField
            End Get
            Set
                Me.roleField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Assigning accessLevel does not touch accessLevelSpecified. For example, setting
        ''' accessLevel alone and then serializing still produces no accessLevel element.
        ''' </summary>
        Public Property accessLevel() As com.netsuite.webservices.CustomizationAccessLevel
            Get
                Return Me.accessLevelField
            End Get
            Set
                Me.accessLevelField = value
            End Set
        End Property
        
        ''' <summary>
        ''' XmlIgnore keeps the flag itself out of the XML. XmlSerializer still finds it by the
        ''' Specified suffix to decide on the accessLevel element, and sets it True when a
        ''' deserialized message contains that element.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property accessLevelSpecified() As Boolean
            Get
                Return Me.accessLevelFieldSpecified
            End Get
            Set
                Me.accessLevelFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Pairs with searchLevelSpecified in the same way accessLevel pairs with its flag. The two
        ''' flags are independent, so either level can be sent without the other.
        ''' </summary>
        Public Property searchLevel() As com.netsuite.webservices.CustomizationSearchLevel
            Get
                Return Me.searchLevelField
            End Get
            Set
                Me.searchLevelField = value
            End Set
        End Property
        
        ''' <summary>
        ''' After deserializing, check this flag to tell an absent searchLevel apart from one that
        ''' holds the enum's default member.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property searchLevelSpecified() As Boolean
            Get
                Return Me.searchLevelFieldSpecified
            End Get
            Set
                Me.searchLevelFieldSpecified = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Wraps the department access entries of a field. The translations, filter and sub access
    ''' lists below repeat the same array-plus-replaceAll shape.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:customization_2023_2.setup.webservices.netsuite.com")>  _
    Public Class CustomFieldDepartmentAccessList
        
        ''' <summary>
        ''' Nothing and an empty array both produce no deptAccess children. The list element itself
        ''' is still written whenever the owning object references this wrapper.
        ''' </summary>
        Private deptAccessField() As CustomFieldDepartmentAccess
        
        ''' <summary>
        ''' Initialized to True so the field agrees with the DefaultValue declared on replaceAll. A
        ''' new list is therefore serialized without the attribute.
        ''' </summary>
        Private replaceAllField As Boolean = true
        
        ''' <summary>
        ''' XmlElement on an array flattens it. Each entry is written as a sibling deptAccess
        ''' element directly under the list element, with no extra wrapper. On reading, every such
        ''' sibling is gathered back into the array in document order.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("deptAccess")>  _
        Public Property deptAccess() As CustomFieldDepartmentAccess()
            Get
                Return Me.deptAccessField
            End Get
            Set
                Me.deptAccessField = value
            End Set
        End Property
        
        ''' <summary>
        ''' When the value equals DefaultValue(True), XmlSerializer omits the attribute. Only after
        ''' replaceAll is set to False does the output carry replaceAll="false". When reading, an
        ''' absent attribute leaves the field at its initializer value, True.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute(),  _
         System.ComponentModel.DefaultValueAttribute(true)>  _
        Public Property replaceAll() As Boolean
            Get
                Return Me.replaceAllField
            End Get
            Set
                Me.replaceAllField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Department counterpart of CustomFieldRoleAccess: it has the same two levels and Specified
    ''' flags, but is keyed by a dept reference instead of a role.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:customization_2023_2.setup.webservices.netsuite.com")>  _
    Public Class CustomFieldDepartmentAccess
        
        Private deptField As com.netsuite.webservices.RecordRef
        
        Private accessLevelField As com.netsuite.webservices.CustomizationAccessLevel
        
        Private accessLevelFieldSpecified As Boolean
        
        Private searchLevelField As com.netsuite.webservices.CustomizationSearchLevel
        
        Private searchLevelFieldSpecified As Boolean
        
        ''' <summary>
        ''' If this is left Nothing, the dept element is omitted. The entry then carries only the
        ''' levels whose flags are set.
        ''' </summary>
        Public Property dept() As com.netsuite.webservices.RecordRef
            Get
                Return Me.deptField
            End Get
            Set
                Me.deptField = value
            End Set
        End Property
        
        Public Property accessLevel() As com.netsuite.webservices.CustomizationAccessLevel
            Get
                Return Me.accessLevelField
            End Get
            Set
                Me.accessLevelField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Same rule as the role entry: True on send means the accessLevel element is written, and
        ''' the deserializer sets it True when that element arrives.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property accessLevelSpecified() As Boolean
            Get
                Return Me.accessLevelFieldSpecified
            End Get
            Set
                Me.accessLevelFieldSpecified = value
            End Set
        End Property
        
        Public Property searchLevel() As com.netsuite.webservices.CustomizationSearchLevel
            Get
                Return Me.searchLevelField
            End Get
            Set
                Me.searchLevelField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Independent of accessLevelSpecified. For example, an entry with only
        ''' searchLevelSpecified True serializes dept and searchLevel but no accessLevel.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property searchLevelSpecified() As Boolean
            Get
                Return Me.searchLevelFieldSpecified
            End Get
            Set
                Me.searchLevelFieldSpecified = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Holds the translation entries of a field. They are serialized as repeated translations
    ''' elements, with the same replaceAll handling as the department list.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:customization_2023_2.setup.webservices.netsuite.com")>  _
    Public Class CustomFieldTranslationsList
        
        ''' <summary>
        ''' Nothing means no translations elements are written. Array order becomes document order.
        ''' </summary>
        Private translationsField() As CustomFieldTranslations
        
        Private replaceAllField As Boolean = true
        
        ''' <summary>
        ''' Each array item becomes its own translations element. Changing the name given here
        ''' renames every item on the wire.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("translations")>  _
        Public Property translations() As CustomFieldTranslations()
            Get
                Return Me.translationsField
            End Get
            Set
                Me.translationsField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Left out of the XML while True because of the matching DefaultValue, so only False is
        ''' ever written.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute(),  _
         System.ComponentModel.DefaultValueAttribute(true)>  _
        Public Property replaceAll() As Boolean
            Get
                Return Me.replaceAllField
            End Get
            Set
                Me.replaceAllField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' One translation entry, grouping a locale with localeDescription, label and help strings.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:customization_2023_2.setup.webservices.netsuite.com")>  _
    Public Class CustomFieldTranslations
        
        ''' <summary>
        ''' Language is an enum and cannot be Nothing, so localeFieldSpecified is what tells the
        ''' serializer whether a locale is sent.
        ''' </summary>
        Private localeField As com.netsuite.webservices.Language
        
        ''' <summary>
        ''' Defaults to False, so an entry built with only label and help set carries no locale
        ''' element.
        ''' </summary>
        Private localeFieldSpecified As Boolean
        
        ''' <summary>
        ''' The string members of this entry have no Specified flags. Each one is written when
        ''' non-Nothing and omitted when Nothing.
        ''' </summary>
        Private localeDescriptionField As String
        
        Private labelField As String
        
        Private helpField As String
        
        Public Property locale() As com.netsuite.webservices.Language
            Get
                Return Me.localeField
            End Get
            Set
                Me.localeField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Set this True together with locale. Reading a message sets it True only when a locale
        ''' element was present.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property localeSpecified() As Boolean
            Get
                Return Me.localeFieldSpecified
            End Get
            Set
                Me.localeFieldSpecified = value
            End Set
        End Property
        
        Public Property localeDescription() As String
            Get
                Return Me.localeDescriptionField
            End Get
            Set
                Me.localeDescriptionField = value
            End Set
        End Property
        
        Public Property label() As String
            Get
                Return Me.labelField
            End Get
            Set
                Me.labelField = value
            End Set
        End Property
        
        Public Property help() As String
            Get
                Return Me.helpField
            End Get
            Set
                Me.helpField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Groups the settings of one custom field, as the property names indicate: display options,
    ''' value limits and defaults, record references used for sourcing and filtering, access and
    ''' search levels, four list wrappers, and an internalId attribute. Members inherited from
    ''' CustomFieldType are serialized along with these.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:customization_2023_2.setup.webservices.netsuite.com")>  _
    Public Class CustomRecordCustomField
        Inherits CustomFieldType
        
        Private labelField As String
        
        Private ownerField As com.netsuite.webservices.RecordRef
        
        Private descriptionField As String
        
        Private selectRecordTypeField As com.netsuite.webservices.RecordRef
        
        ''' <summary>
        ''' Backing field for storeValue. Because False is also what an unset Boolean holds, a False
        ''' here is sent only when storeValueFieldSpecified is True.
        ''' </summary>
        Private storeValueField As Boolean
        
        Private storeValueFieldSpecified As Boolean
        
        Private showInListField As Boolean
        
        Private showInListFieldSpecified As Boolean
        
        Private globalSearchField As Boolean
        
        Private globalSearchFieldSpecified As Boolean
        
        Private isParentField As Boolean
        
        Private isParentFieldSpecified As Boolean
        
        Private insertBeforeField As com.netsuite.webservices.RecordRef
        
        Private subtabField As com.netsuite.webservices.RecordRef
        
        Private displayTypeField As com.netsuite.webservices.CustomizationDisplayType
        
        Private displayTypeFieldSpecified As Boolean
        
        ''' <summary>
        ''' A Long with a Specified partner. A stored 0 cannot show whether a width was chosen, so
        ''' the flag, not the value, decides the output.
        ''' </summary>
        Private displayWidthField As Long
        
        Private displayWidthFieldSpecified As Boolean
        
        Private displayHeightField As Long
        
        Private displayHeightFieldSpecified As Boolean
        
        Private helpField As String
        
        Private parentSubtabField As com.netsuite.webservices.RecordRef
        
        Private linkTextField As String
        
        Private isMandatoryField As Boolean
        
        Private isMandatoryFieldSpecified As Boolean
        
        Private checkSpellingField As Boolean
        
        Private checkSpellingFieldSpecified As Boolean
        
        Private maxLengthField As Long
        
        Private maxLengthFieldSpecified As Boolean
        
        ''' <summary>
        ''' minValue and maxValue are Doubles with flags, so a limit of 0 can still be sent. Setting
        ''' minValue = 0 with minValueSpecified = True writes a minValue element holding 0; leaving
        ''' the flag False writes nothing.
        ''' </summary>
        Private minValueField As Double
        
        Private minValueFieldSpecified As Boolean
        
        Private maxValueField As Double
        
        Private maxValueFieldSpecified As Boolean
        
        Private defaultCheckedField As Boolean
        
        Private defaultCheckedFieldSpecified As Boolean
        
        ''' <summary>
        ''' Stored as a plain string with no flag, so Nothing omits the element and any other value
        ''' is written as text.
        ''' </summary>
        Private defaultValueField As String
        
        Private isFormulaField As Boolean
        
        Private isFormulaFieldSpecified As Boolean
        
        Private defaultSelectionField As com.netsuite.webservices.RecordRef
        
        Private dynamicDefaultField As com.netsuite.webservices.CustomizationDynamicDefault
        
        Private dynamicDefaultFieldSpecified As Boolean
        
        Private searchDefaultField As com.netsuite.webservices.RecordRef
        
        Private searchCompareFieldField As com.netsuite.webservices.RecordRef
        
        Private sourceListField As com.netsuite.webservices.RecordRef
        
        Private sourceFromField As com.netsuite.webservices.RecordRef
        
        Private sourcefilterbyField As com.netsuite.webservices.RecordRef
        
        Private customSegmentField As com.netsuite.webservices.RecordRef
        
        ''' <summary>
        ''' recType is a plain string rather than a RecordRef, so it is written as element text
        ''' whenever it is non-Nothing.
        ''' </summary>
        Private recTypeField As String
        
        Private roleRestrictField As Boolean
        
        Private roleRestrictFieldSpecified As Boolean
        
        ''' <summary>
        ''' Each list wrapper below is a reference member. Leaving one Nothing omits its whole
        ''' element, which is not the same as sending a list element with no entries.
        ''' </summary>
        Private filterListField As CustomRecordCustomFieldFilterList
        
        Private accessLevelField As com.netsuite.webservices.CustomizationAccessLevel
        
        Private accessLevelFieldSpecified As Boolean
        
        Private searchLevelField As com.netsuite.webservices.CustomizationSearchLevel
        
        Private searchLevelFieldSpecified As Boolean
        
        Private roleAccessListField As CustomFieldRoleAccessList
        
        Private deptAccessListField As CustomFieldDepartmentAccessList
        
        Private subAccessListField As CustomFieldSubAccessList
        
        Private translationsListField As CustomFieldTranslationsList
        
        ''' <summary>
        ''' Written as an XML attribute on this element rather than as a child, because internalId
        ''' carries XmlAttribute.
        ''' </summary>
        Private internalIdField As String
        
        ''' <summary>
        ''' Every property in this class only reads or writes its backing field. None of them checks
        ''' relations such as minValue against maxValue.
        ''' </summary>
        Public Property label() As String
            Get
                Return Me.labelField
            End Get
            Set
                Me.labelField = value
            End Set
        End Property
        
        Public Property owner() As com.netsuite.webservices.RecordRef
            Get
                Return Me.ownerField
            End Get
            Set
                Me.ownerField = value
            End Set
        End Property
        
        Public Property description() As String
            Get
                Return Me.descriptionField
            End Get
            Set
                Me.descriptionField = value
            End Set
        End Property
        
        Public Property selectRecordType() As com.netsuite.webservices.RecordRef
            Get
                Return Me.selectRecordTypeField
            End Get
            Set
                Me.selectRecordTypeField = value
            End Set
        End Property
        
        ''' <summary>
        ''' storeValue is written only when storeValueSpecified is True. For example, to send False
        ''' explicitly, set storeValue = False and storeValueSpecified = True.
        ''' </summary>
        Public Property storeValue() As Boolean
            Get
                Return Me.storeValueField
            End Get
            Set
                Me.storeValueField = value
            End Set
        End Property
        
        ''' <summary>
        ''' XmlIgnore keeps this flag out of the XML. XmlSerializer links it to storeValue by the
        ''' Specified suffix; without that pairing, storeValue would be written every time.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property storeValueSpecified() As Boolean
            Get
                Return Me.storeValueFieldSpecified
            End Get
            Set
                Me.storeValueFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Follows the same flag pattern as storeValue. Deserializing a message without showInList
        ''' leaves both showInList and showInListSpecified False.
        ''' </summary>
        Public Property showInList() As Boolean
            Get
                Return Me.showInListField
            End Get
            Set
                Me.showInListField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property showInListSpecified() As Boolean
            Get
                Return Me.showInListFieldSpecified
            End Get
            Set
                Me.showInListFieldSpecified = value
            End Set
        End Property
        
        Public Property globalSearch() As Boolean
            Get
                Return Me.globalSearchField
            End Get
            Set
                Me.globalSearchField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property globalSearchSpecified() As Boolean
            Get
                Return Me.globalSearchFieldSpecified
            End Get
            Set
                Me.globalSearchFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' A True isParent is still dropped from the output unless isParentSpecified is also True.
        ''' </summary>
        Public Property isParent() As Boolean
            Get
                Return Me.isParentField
            End Get
            Set
                Me.isParentField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property isParentSpecified() As Boolean
            Get
                Return Me.isParentFieldSpecified
            End Get
            Set
                Me.isParentFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' RecordRef members such as insertBefore and subtab need no flag: Nothing means the
        ''' element is omitted.
        ''' </summary>
        Public Property insertBefore() As com.netsuite.webservices.RecordRef
            Get
                Return Me.insertBeforeField
            End Get
            Set
                Me.insertBeforeField = value
            End Set
        End Property
        
        Public Property subtab() As com.netsuite.webservices.RecordRef
            Get
                Return Me.subtabField
            End Get
            Set
                Me.subtabField = value
            End Set
        End Property
        
        Public Property displayType() As com.netsuite.webservices.CustomizationDisplayType
            Get
                Return Me.displayTypeField
            End Get
            Set
                Me.displayTypeField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property displayTypeSpecified() As Boolean
            Get
                Return Me.displayTypeFieldSpecified
            End Get
            Set
                Me.displayTypeFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' displayWidth and displayHeight each have their own flag, so one dimension can be sent
        ''' alone. A width of 40 with displayWidthSpecified left False is dropped from the output
        ''' without any error.
        ''' </summary>
        Public Property displayWidth() As Long
            Get
                Return Me.displayWidthField
            End Get
            Set
                Me.displayWidthField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property displayWidthSpecified() As Boolean
            Get
                Return Me.displayWidthFieldSpecified
            End Get
            Set
                Me.displayWidthFieldSpecified = value
            End Set
        End Property
        
        Public Property displayHeight() As Long
            Get
                Return Me.displayHeightField
            End Get
            Set
                Me.displayHeightField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property displayHeightSpecified() As Boolean
            Get
                Return Me.displayHeightFieldSpecified
            End Get
            Set
                Me.displayHeightFieldSpecified = value
            End Set
        End Property
        
        Public Property help() As String
            Get
                Return Me.helpField
            End Get
            Set
                Me.helpField = value
            End Set
        End Property
        
        Public Property parentSubtab() As com.netsuite.webservices.RecordRef
            Get
                Return Me.parentSubtabField
            End Get
            Set
                Me.parentSubtabField = value
            End Set
        End Property
        
        Public Property linkText() As String
            Get
                Return Me.linkTextField
            End Get
            Set
                Me.linkTextField = value
            End Set
        End Property
        
        ''' <summary>
        ''' isMandatory, checkSpelling and isFormula follow the same Boolean-plus-flag rule: a True
        ''' value is sent only when its flag is set.
        ''' </summary>
        Public Property isMandatory() As Boolean
            Get
                Return Me.isMandatoryField
            End Get
            Set
                Me.isMandatoryField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property isMandatorySpecified() As Boolean
            Get
                Return Me.isMandatoryFieldSpecified
            End Get
            Set
                Me.isMandatoryFieldSpecified = value
            End Set
        End Property
        
        Public Property checkSpelling() As Boolean
            Get
                Return Me.checkSpellingField
            End Get
            Set
                Me.checkSpellingField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property checkSpellingSpecified() As Boolean
            Get
                Return Me.checkSpellingFieldSpecified
            End Get
            Set
                Me.checkSpellingFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' maxLength is a Long written only when maxLengthSpecified is True. The setter accepts any
        ''' value, negatives included.
        ''' </summary>
        Public Property maxLength() As Long
            Get
                Return Me.maxLengthField
            End Get
            Set
                Me.maxLengthField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property maxLengthSpecified() As Boolean
            Get
                Return Me.maxLengthFieldSpecified
            End Get
            Set
                Me.maxLengthFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Nothing here relates minValue to maxValue, so a minValue above maxValue is serialized
        ''' exactly as given.
        ''' </summary>
        Public Property minValue() As Double
            Get
                Return Me.minValueField
            End Get
            Set
                Me.minValueField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property minValueSpecified() As Boolean
            Get
                Return Me.minValueFieldSpecified
            End Get
            Set
                Me.minValueFieldSpecified = value
            End Set
        End Property
        
        Public Property maxValue() As Double
            Get
                Return Me.maxValueField
            End Get
            Set
                Me.maxValueField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property maxValueSpecified() As Boolean
            Get
                Return Me.maxValueFieldSpecified
            End Get
            Set
                Me.maxValueFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' To send defaultChecked = False explicitly, defaultCheckedSpecified must be True.
        ''' Otherwise the element is absent.
        ''' </summary>
        Public Property defaultChecked() As Boolean
            Get
                Return Me.defaultCheckedField
            End Get
            Set
                Me.defaultCheckedField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property defaultCheckedSpecified() As Boolean
            Get
                Return Me.defaultCheckedFieldSpecified
            End Get
            Set
                Me.defaultCheckedFieldSpecified = value
            End Set
        End Property
        
        Public Property defaultValue() As String
            Get
                Return Me.defaultValueField
            End Get
            Set
                Me.defaultValueField = value
            End Set
        End Property
        
        Public Property isFormula() As Boolean
            Get
                Return Me.isFormulaField
            End Get
            Set
                Me.isFormulaField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property isFormulaSpecified() As Boolean
            Get
                Return Me.isFormulaFieldSpecified
            End Get
            Set
                Me.isFormulaFieldSpecified = value
            End Set
        End Property
        
        Public Property defaultSelection() As com.netsuite.webservices.RecordRef
            Get
                Return Me.defaultSelectionField
            End Get
            Set
                Me.defaultSelectionField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Enum member: without dynamicDefaultSpecified True, the element is omitted even when a
        ''' non-default member is assigned.
        ''' </summary>
        Public Property dynamicDefault() As com.netsuite.webservices.CustomizationDynamicDefault
            Get
                Return Me.dynamicDefaultField
            End Get
            Set
                Me.dynamicDefaultField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property dynamicDefaultSpecified() As Boolean
            Get
                Return Me.dynamicDefaultFieldSpecified
            End Get
            Set
                Me.dynamicDefaultFieldSpecified = value
            End Set
        End Property
        
        Public Property searchDefault() As com.netsuite.webservices.RecordRef
            Get
                Return Me.searchDefaultField
            End Get
            Set
                Me.searchDefaultField = value
            End Set
        End Property
        
        Public Property searchCompareField() As com.netsuite.webservices.RecordRef
            Get
                Return Me.searchCompareFieldField
            End Get
            Set
                Me.searchCompareFieldField = value
            End Set
        End Property
        
        Public Property sourceList() As com.netsuite.webservices.RecordRef
            Get
                Return Me.sourceListField
            End Get
            Set
                Me.sourceListField = value
            End Set
        End Property
        
        Public Property sourceFrom() As com.netsuite.webservices.RecordRef
            Get
                Return Me.sourceFromField
            End Get
            Set
                Me.sourceFromField = value
            End Set
        End Property
        
        Public Property sourcefilterby() As com.netsuite.webservices.RecordRef
            Get
                Return Me.sourcefilterbyField
            End Get
            Set
                Me.sourcefilterbyField = value
            End Set
        End Property
        
        Public Property customSegment() As com.netsuite.webservices.RecordRef
            Get
                Return Me.customSegmentField
            End Get
            Set
                Me.customSegmentField = value
            End Set
        End Property
        
        Public Property recType() As String
            Get
                Return Me.recTypeField
            End Get
            Set
                Me.recTypeField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Same Boolean-plus-flag rule as the other switches. Reading sets roleRestrictSpecified
        ''' True only when a roleRestrict element is present.
        ''' </summary>
        Public Property roleRestrict() As Boolean
            Get
                Return Me.roleRestrictField
            End Get
            Set
                Me.roleRestrictField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property roleRestrictSpecified() As Boolean
            Get
                Return Me.roleRestrictFieldSpecified
            End Get
            Set
                Me.roleRestrictFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' The getter returns the stored wrapper itself, so changes made through filterList.filter
        ''' act on this field's object.
        ''' </summary>
        Public Property filterList() As CustomRecordCustomFieldFilterList
            Get
                Return Me.filterListField
            End Get
            Set
                Me.filterListField = value
            End Set
        End Property
        
        Public Property accessLevel() As com.netsuite.webservices.CustomizationAccessLevel
            Get
                Return Me.accessLevelField
            End Get
            Set
                Me.accessLevelField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property accessLevelSpecified() As Boolean
            Get
                Return Me.accessLevelFieldSpecified
            End Get
            Set
                Me.accessLevelFieldSpecified = value
            End Set
        End Property
        
        Public Property searchLevel() As com.netsuite.webservices.CustomizationSearchLevel
            Get
                Return Me.searchLevelField
            End Get
            Set
                Me.searchLevelField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property searchLevelSpecified() As Boolean
            Get
                Return Me.searchLevelFieldSpecified
            End Get
            Set
                Me.searchLevelFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Nothing omits the roleAccessList element. When set, its contents are serialized as a
        ''' child element.
        ''' </summary>
        Public Property roleAccessList() As CustomFieldRoleAccessList
            Get
                Return Me.roleAccessListField
            End Get
            Set
                Me.roleAccessListField = value
            End Set
        End Property
        
        Public Property deptAccessList() As CustomFieldDepartmentAccessList
            Get
                Return Me.deptAccessListField
            End Get
            Set
                Me.deptAccessListField = value
            End Set
        End Property
        
        Public Property subAccessList() As CustomFieldSubAccessList
            Get
                Return Me.subAccessListField
            End Get
            Set
                Me.subAccessListField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Follows the same omission rule as the other list wrappers: Nothing means no
        ''' translationsList element at all.
        ''' </summary>
        Public Property translationsList() As CustomFieldTranslationsList
            Get
                Return Me.translationsListField
            End Get
            Set
                Me.translationsListField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Nothing omits the attribute entirely, so a field sent without internalId carries no
        ''' identifier attribute.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property internalId() As String
            Get
                Return Me.internalIdField
            End Get
            Set
                Me.internalIdField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Wraps the filter entries of a field, with the same flattened array and replaceAll default as
    ''' the other list classes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:customization_2023_2.setup.webservices.netsuite.com")>  _
    Public Class CustomRecordCustomFieldFilterList
        
        ''' <summary>
        ''' Stored and returned by reference through filter. Arrays have a fixed length, so adding
        ''' an entry means building a new array and assigning it back.
        ''' </summary>
        Private filterField() As CustomRecordCustomFieldFilter
        
        ''' <summary>
        ''' Starts True to agree with DefaultValue(True), which keeps the attribute out of the
        ''' output until it is set to False.
        ''' </summary>
        Private replaceAllField As Boolean = true
        
        ''' <summary>
        ''' Each array item is written as a filter element directly under the list element, with no
        ''' intermediate wrapper.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("filter")>  _
        Public Property filter() As CustomRecordCustomFieldFilter()
            Get
                Return Me.filterField
            End Get
            Set
                Me.filterField = value
            End Set
        End Property
        
        ''' <summary>
        ''' When reading, an absent attribute leaves this at True. When writing, only False appears
        ''' in the XML.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute(),  _
         System.ComponentModel.DefaultValueAttribute(true)>  _
        Public Property replaceAll() As Boolean
            Get
                Return Me.replaceAllField
            End Get
            Set
                Me.replaceAllField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' One filter condition: a fldFilter reference plus an optional checked state, comparison type,
    ''' value string, selection list and not-null switch. Each is sent only when set or flagged.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:customization_2023_2.setup.webservices.netsuite.com")>  _
    Public Class CustomRecordCustomFieldFilter
        
        Private fldFilterField As com.netsuite.webservices.RecordRef
        
        ''' <summary>
        ''' Holds a Boolean that is sent only with fldFilterCheckedFieldSpecified True, so an
        ''' unflagged False and an unset value look the same on the wire.
        ''' </summary>
        Private fldFilterCheckedField As Boolean
        
        Private fldFilterCheckedFieldSpecified As Boolean
        
        ''' <summary>
        ''' An enum, so it is never Nothing. Its Specified partner is the only way to leave the
        ''' comparison type out.
        ''' </summary>
        Private fldFilterCompareTypeField As com.netsuite.webservices.CustomizationFilterCompareType
        
        Private fldFilterCompareTypeFieldSpecified As Boolean
        
        Private fldFilterValField As String
        
        ''' <summary>
        ''' An array of record references. Unlike the list wrappers, it has no replaceAll attribute
        ''' of its own.
        ''' </summary>
        Private fldFilterSelListField() As com.netsuite.webservices.RecordRef
        
        Private fldFilterNotNullField As Boolean
        
        Private fldFilterNotNullFieldSpecified As Boolean
        
        Public Property fldFilter() As com.netsuite.webservices.RecordRef
            Get
                Return Me.fldFilterField
            End Get
            Set
                Me.fldFilterField = value
            End Set
        End Property
        
        Public Property fldFilterChecked() As Boolean
            Get
                Return Me.fldFilterCheckedField
            End Get
            Set
                Me.fldFilterCheckedField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property fldFilterCheckedSpecified() As Boolean
            Get
                Return Me.fldFilterCheckedFieldSpecified
            End Get
            Set
                Me.fldFilterCheckedFieldSpecified = value
            End Set
        End Property
        
        Public Property fldFilterCompareType() As com.netsuite.webservices.CustomizationFilterCompareType
            Get
                Return Me.fldFilterCompareTypeField
            End Get
            Set
                Me.fldFilterCompareTypeField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property fldFilterCompareTypeSpecified() As Boolean
            Get
                Return Me.fldFilterCompareTypeFieldSpecified
            End Get
            Set
                Me.fldFilterCompareTypeFieldSpecified = value
            End Set
        End Property
        
        Public Property fldFilterVal() As String
            Get
                Return Me.fldFilterValField
            End Get
            Set
                Me.fldFilterValField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Unlike the XmlElement arrays elsewhere, XmlArrayItem keeps a wrapper: the array is
        ''' written as a fldFilterSelList element whose children are named fldFilterSel. IsNullable
        ''' false means the items are not marked with xsi:nil.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayItemAttribute("fldFilterSel", IsNullable:=false)>  _
        Public Property fldFilterSelList() As com.netsuite.webservices.RecordRef()
            Get
                Return Me.fldFilterSelListField
            End Get
            Set
                Me.fldFilterSelListField = value
            End Set
        End Property
        
        ''' <summary>
        ''' A True fldFilterNotNull is written only when fldFilterNotNullSpecified is also True.
        ''' </summary>
        Public Property fldFilterNotNull() As Boolean
            Get
                Return Me.fldFilterNotNullField
            End Get
            Set
                Me.fldFilterNotNullField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property fldFilterNotNullSpecified() As Boolean
            Get
                Return Me.fldFilterNotNullFieldSpecified
            End Get
            Set
                Me.fldFilterNotNullFieldSpecified = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Wraps the sub access entries of a field, using the same flattened array and replaceAll
    ''' default as the department list.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:customization_2023_2.setup.webservices.netsuite.com")>  _
    Public Class CustomFieldSubAccessList
        
        Private subAccessField() As CustomFieldSubAccess
        
        ''' <summary>
        ''' Initialized True to agree with the DefaultValue on replaceAll, so new lists omit the
        ''' attribute.
        ''' </summary>
        Private replaceAllField As Boolean = true
        
        ''' <summary>
        ''' Each array item is written as a sibling subAccess element. Nothing or an empty array
        ''' writes none.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("subAccess")>  _
        Public Property subAccess() As CustomFieldSubAccess()
            Get
                Return Me.subAccessField
            End Get
            Set
                Me.subAccessField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute(),  _
         System.ComponentModel.DefaultValueAttribute(true)>  _
        Public Property replaceAll() As Boolean
            Get
                Return Me.replaceAllField
            End Get
            Set
                Me.replaceAllField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Same shape as the role and department entries, keyed by a reference named sub.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:customization_2023_2.setup.webservices.netsuite.com")>  _
    Public Class CustomFieldSubAccess
        
        Private subField As com.netsuite.webservices.RecordRef
        
        Private accessLevelField As com.netsuite.webservices.CustomizationAccessLevel
        
        Private accessLevelFieldSpecified As Boolean
        
        Private searchLevelField As com.netsuite.webservices.CustomizationSearchLevel
        
        Private searchLevelFieldSpecified As Boolean
        
        ''' <summary>
        ''' The brackets are needed because Sub is a Visual Basic keyword. The XML element name
        ''' stays sub.
        ''' </summary>
        Public Property [sub]() As com.netsuite.webservices.RecordRef
            Get
                Return Me.subField
            End Get
            Set
                Me.subField = value
            End Set
        End Property
        
        Public Property accessLevel() As com.netsuite.webservices.CustomizationAccessLevel
            Get
                Return Me.accessLevelField
            End Get
            Set
                Me.accessLevelField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Must be True for accessLevel to be sent. The deserializer sets it when the element is
        ''' present.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property accessLevelSpecified() As Boolean
            Get
                Return Me.accessLevelFieldSpecified
            End Get
            Set
                Me.accessLevelFieldSpecified = value
            End Set
        End Property
        
        Public Property searchLevel() As com.netsuite.webservices.CustomizationSearchLevel
            Get
                Return Me.searchLevelField
            End Get
            Set
                Me.searchLevelField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Independent of accessLevelSpecified, so a sub access entry can carry a search level
        ''' alone.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property searchLevelSpecified() As Boolean
            Get
                Return Me.searchLevelFieldSpecified
            End Get
            Set
                Me.searchLevelFieldSpecified = value
            End Set
        End Property
    End Class
    
End Namespace
