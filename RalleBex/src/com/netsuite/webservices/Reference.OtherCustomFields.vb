' Describes, as plain XML-serializable classes, the shape of custom-field definitions and their
' filter lists in the customization namespace named on each type, so that XmlSerializer can write
' them into SOAP messages or read them back. OtherCustomField holds one field definition and links
' through filterList to an OtherCustomFieldFilterList, which carries a replaceAll flag alongside
' an array of filters; ItemCustomFieldFilterList does the same for ItemCustomFieldFilter entries.
' Every property only reads or writes its own backing field, with no checks, copying or
' cross-member logic. Each value-type member has an XML-ignored Specified partner that the
' serializer consults to decide whether the element is written at all, so a caller must set the
' value and its flag together.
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
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:customization_2023_2.setup.webservices.netsuite.com")>  _
    Partial Public Class ItemCustomFieldFilterList
        
        ''' <summary>
        ''' Holds the filters of this list and stays Nothing until assigned. Because of the
        ''' XmlElement attribute on its property, each entry becomes a sibling filter element placed
        ''' directly inside the list element with no wrapper, so a Nothing or empty array simply
        ''' produces no filter elements.
        ''' </summary>
        Private filterField() As ItemCustomFieldFilter
        
        ''' <summary>
        ''' Starts as True so that both a new instance and one read from XML that lacks the
        ''' attribute report True. Combined with DefaultValue(true) on the property, the serializer
        ''' leaves the attribute out while the value is True and writes replaceAll as false only
        ''' after a caller clears it.
        ''' </summary>
        Private replaceAllField As Boolean = true
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("filter")>  _
        Public Property filter() As ItemCustomFieldFilter()
            Get
                Return Me.filterField
            End Get
            Set
                ' Stores the caller's array reference itself, so later changes to that array's
                ' slots show up here and in whatever is serialized afterwards.
                Me.filterField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute(),  _
         System.ComponentModel.DefaultValueAttribute(true)>  _
        Public Property replaceAll() As Boolean
            Get
                Return Me.replaceAllField
            End Get
            Set
                ' Any Boolean is accepted; assigning True puts the list back into the state in
                ' which the attribute is omitted on output.
                Me.replaceAllField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:customization_2023_2.setup.webservices.netsuite.com")>  _
    Partial Public Class ItemCustomFieldFilter
        
        ''' <summary>
        ''' Reference-typed, so Nothing alone marks it absent: the serializer omits the element when
        ''' it is Nothing, which is why no Specified flag accompanies it.
        ''' </summary>
        Private fldFilterField As RecordRef
        
        ''' <summary>
        ''' A Boolean defaults to False, which on its own cannot tell "not given" from "given as
        ''' false"; fldFilterCheckedFieldSpecified settles that.
        ''' </summary>
        Private fldFilterCheckedField As Boolean
        
        ''' <summary>
        ''' Read by XmlSerializer through fldFilterCheckedSpecified: the fldFilterChecked element is
        ''' written only when this is True, and on reading the serializer sets it True if the
        ''' element was present. Example: fldFilterChecked False with this flag False sends nothing;
        ''' with the flag True it sends false.
        ''' </summary>
        Private fldFilterCheckedFieldSpecified As Boolean
        
        ''' <summary>
        ''' Enum field that holds the enum's zero value until assigned; whether it is sent depends
        ''' only on fldFilterCompareTypeFieldSpecified, not on the value.
        ''' </summary>
        Private fldFilterCompareTypeField As CustomizationFilterCompareType
        
        Private fldFilterCompareTypeFieldSpecified As Boolean
        
        ''' <summary>
        ''' String filter value; Nothing leaves the element out, while an empty string still writes
        ''' an empty element.
        ''' </summary>
        Private fldFilterValField As String
        
        ''' <summary>
        ''' Selection list; per the XmlArrayItem attribute on its property it is serialized as one
        ''' fldFilterSelList wrapper element holding one fldFilterSel element per entry, and null
        ''' entries are not written as nil elements.
        ''' </summary>
        Private fldFilterSelListField() As RecordRef
        
        ''' <summary>
        ''' Same value-plus-flag arrangement as fldFilterChecked: False here goes out only when
        ''' fldFilterNotNullFieldSpecified is True.
        ''' </summary>
        Private fldFilterNotNullField As Boolean
        
        Private fldFilterNotNullFieldSpecified As Boolean
        
        '''<remarks/>
        Public Property fldFilter() As RecordRef
            Get
                Return Me.fldFilterField
            End Get
            Set
                Me.fldFilterField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property fldFilterChecked() As Boolean
            Get
                Return Me.fldFilterCheckedField
            End Get
            Set
                ' Setting this does not touch fldFilterCheckedSpecified; a caller that wants the
                ' value sent must also set that flag to True.
                Me.fldFilterCheckedField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property fldFilterCheckedSpecified() As Boolean
            Get
                ' XmlIgnore keeps this from ever appearing as an element of its own; it only gates
                ' the fldFilterChecked element.
                Return Me.fldFilterCheckedFieldSpecified
            End Get
            Set
                Me.fldFilterCheckedFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property fldFilterCompareType() As CustomizationFilterCompareType
            Get
                Return Me.fldFilterCompareTypeField
            End Get
            Set
                ' Assigning a compare type leaves fldFilterCompareTypeSpecified unchanged, so
                ' unless the flag is also set to True the choice is dropped from the output.
                Me.fldFilterCompareTypeField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property fldFilterCompareTypeSpecified() As Boolean
            Get
                Return Me.fldFilterCompareTypeFieldSpecified
            End Get
            Set
                Me.fldFilterCompareTypeFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property fldFilterVal() As String
            Get
                Return Me.fldFilterValField
            End Get
            Set
                Me.fldFilterValField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlArrayItemAttribute("fldFilterSel", IsNullable:=false)>  _
        Public Property fldFilterSelList() As RecordRef()
            Get
                ' Returns the stored array itself, not a copy, so edits made through the result
                ' change this object.
                Return Me.fldFilterSelListField
            End Get
            Set
                Me.fldFilterSelListField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property fldFilterNotNull() As Boolean
            Get
                Return Me.fldFilterNotNullField
            End Get
            Set
                Me.fldFilterNotNullField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property fldFilterNotNullSpecified() As Boolean
            Get
                ' After deserialization, True means the incoming XML carried fldFilterNotNull,
                ' whatever value it held.
                Return Me.fldFilterNotNullFieldSpecified
            End Get
            Set
                Me.fldFilterNotNullFieldSpecified = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:customization_2023_2.setup.webservices.netsuite.com")>  _
    Partial Public Class OtherCustomField
        Inherits CustomFieldType
        
        ''' <summary>
        ''' Reference-typed members such as this one need no Specified partner: Nothing means the
        ''' element is omitted on output, and the member stays Nothing when the XML lacks it.
        ''' </summary>
        Private recTypeField As RecordRef
        
        Private labelField As String
        
        Private ownerField As RecordRef
        
        Private descriptionField As String
        
        Private selectRecordTypeField As RecordRef
        
        ''' <summary>
        ''' Paired with storeValueFieldSpecified; the Boolean's False default is indistinguishable
        ''' from an explicit false unless that flag is set.
        ''' </summary>
        Private storeValueField As Boolean
        
        ''' <summary>
        ''' Only while this is True does the serializer emit storeValue, and reading XML that
        ''' contains storeValue sets it True.
        ''' </summary>
        Private storeValueFieldSpecified As Boolean
        
        Private showInListField As Boolean
        
        Private showInListFieldSpecified As Boolean
        
        Private insertBeforeField As RecordRef
        
        ''' <summary>
        ''' Enum that starts at its zero value; it is serialized only while
        ''' displayTypeFieldSpecified is True.
        ''' </summary>
        Private displayTypeField As CustomizationDisplayType
        
        Private displayTypeFieldSpecified As Boolean
        
        ''' <summary>
        ''' Long, so it is written as a 64-bit integer; its zero default is sent only when
        ''' displayWidthFieldSpecified is True, so 0 with the flag False means "not given".
        ''' </summary>
        Private displayWidthField As Long
        
        Private displayWidthFieldSpecified As Boolean
        
        ''' <summary>
        ''' Same rule as displayWidthField, using displayHeightFieldSpecified as its gate.
        ''' </summary>
        Private displayHeightField As Long
        
        Private displayHeightFieldSpecified As Boolean
        
        Private helpField As String
        
        Private linkTextField As String
        
        Private isMandatoryField As Boolean
        
        Private isMandatoryFieldSpecified As Boolean
        
        Private checkSpellingField As Boolean
        
        Private checkSpellingFieldSpecified As Boolean
        
        ''' <summary>
        ''' Like displayWidthField, a maxLength of 0 counts as a real value only when
        ''' maxLengthFieldSpecified is True; otherwise no element is written.
        ''' </summary>
        Private maxLengthField As Long
        
        Private maxLengthFieldSpecified As Boolean
        
        ''' <summary>
        ''' Double minimum: 0 with minValueFieldSpecified False sends nothing, while 0 with the flag
        ''' True sends an explicit 0. The class does not compare it against maxValueField.
        ''' </summary>
        Private minValueField As Double
        
        Private minValueFieldSpecified As Boolean
        
        Private maxValueField As Double
        
        Private maxValueFieldSpecified As Boolean
        
        ''' <summary>
        ''' Paired with defaultCheckedFieldSpecified; a default of unchecked must be sent by setting
        ''' this False and the flag True.
        ''' </summary>
        Private defaultCheckedField As Boolean
        
        Private defaultCheckedFieldSpecified As Boolean
        
        ''' <summary>
        ''' String default, which needs no flag because Nothing already means absent on output.
        ''' </summary>
        Private defaultValueField As String
        
        ''' <summary>
        ''' Sent only while isFormulaFieldSpecified is True, on the same value-plus-flag rule as the
        ''' other Booleans here.
        ''' </summary>
        Private isFormulaField As Boolean
        
        Private isFormulaFieldSpecified As Boolean
        
        Private defaultSelectionField As RecordRef
        
        ''' <summary>
        ''' Enum that holds its zero value until assigned; dynamicDefaultFieldSpecified decides
        ''' whether it is written.
        ''' </summary>
        Private dynamicDefaultField As CustomizationDynamicDefault
        
        Private dynamicDefaultFieldSpecified As Boolean
        
        Private searchDefaultField As RecordRef
        
        Private searchCompareFieldField As RecordRef
        
        Private sourceListField As RecordRef
        
        Private sourceFromField As RecordRef
        
        Private sourceFilterByField As RecordRef
        
        Private customSegmentField As RecordRef
        
        ''' <summary>
        ''' Nested list object, written as a filterList element whose children are its filter
        ''' entries and whose replaceAll attribute follows OtherCustomFieldFilterList's own default
        ''' rule.
        ''' </summary>
        Private filterListField As OtherCustomFieldFilterList
        
        ''' <summary>
        ''' Enum gated by accessLevelFieldSpecified; its zero default goes out only if that flag is
        ''' True.
        ''' </summary>
        Private accessLevelField As CustomizationAccessLevel
        
        Private accessLevelFieldSpecified As Boolean
        
        ''' <summary>
        ''' Enum gated by searchLevelFieldSpecified in the same way as accessLevelField.
        ''' </summary>
        Private searchLevelField As CustomizationSearchLevel
        
        Private searchLevelFieldSpecified As Boolean
        
        ''' <summary>
        ''' Each access and translation list below is a separate object held by reference; Nothing
        ''' leaves its element out entirely.
        ''' </summary>
        Private roleAccessListField As CustomFieldRoleAccessList
        
        Private deptAccessListField As CustomFieldDepartmentAccessList
        
        Private subAccessListField As CustomFieldSubAccessList
        
        Private translationsListField As CustomFieldTranslationsList
        
        ''' <summary>
        ''' Written as an internalId attribute on this type's element rather than as a child
        ''' element, per the XmlAttribute on its property; Nothing omits the attribute.
        ''' </summary>
        Private internalIdField As String
        
        '''<remarks/>
        Public Property recType() As RecordRef
            Get
                Return Me.recTypeField
            End Get
            Set
                Me.recTypeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property label() As String
            Get
                Return Me.labelField
            End Get
            Set
                Me.labelField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property owner() As RecordRef
            Get
                Return Me.ownerField
            End Get
            Set
                Me.ownerField = value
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
        Public Property selectRecordType() As RecordRef
            Get
                Return Me.selectRecordTypeField
            End Get
            Set
                Me.selectRecordTypeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property storeValue() As Boolean
            Get
                Return Me.storeValueField
            End Get
            Set
                ' Setting storeValue does not set storeValueSpecified; both must be assigned for
                ' the value to be sent.
                Me.storeValueField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property storeValueSpecified() As Boolean
            Get
                ' XmlIgnore keeps this flag out of the XML; it exists only to tell the serializer
                ' whether storeValue was supplied.
                Return Me.storeValueFieldSpecified
            End Get
            Set
                Me.storeValueFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property showInList() As Boolean
            Get
                Return Me.showInListField
            End Get
            Set
                Me.showInListField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property showInListSpecified() As Boolean
            Get
                ' Reads True after deserialization only if showInList appeared in the input.
                Return Me.showInListFieldSpecified
            End Get
            Set
                Me.showInListFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property insertBefore() As RecordRef
            Get
                Return Me.insertBeforeField
            End Get
            Set
                Me.insertBeforeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property displayType() As CustomizationDisplayType
            Get
                Return Me.displayTypeField
            End Get
            Set
                ' Assigning a display type does not mark it specified; set displayTypeSpecified
                ' too or the element is skipped.
                Me.displayTypeField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property displayTypeSpecified() As Boolean
            Get
                Return Me.displayTypeFieldSpecified
            End Get
            Set
                Me.displayTypeFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property displayWidth() As Long
            Get
                Return Me.displayWidthField
            End Get
            Set
                ' No range check is made; any Long, including negatives, is stored and sent once
                ' displayWidthSpecified is True.
                Me.displayWidthField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property displayWidthSpecified() As Boolean
            Get
                ' Gates displayWidth; with this False the width element is absent regardless of
                ' the stored number.
                Return Me.displayWidthFieldSpecified
            End Get
            Set
                Me.displayWidthFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property displayHeight() As Long
            Get
                Return Me.displayHeightField
            End Get
            Set
                Me.displayHeightField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property displayHeightSpecified() As Boolean
            Get
                Return Me.displayHeightFieldSpecified
            End Get
            Set
                Me.displayHeightFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property help() As String
            Get
                Return Me.helpField
            End Get
            Set
                Me.helpField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property linkText() As String
            Get
                Return Me.linkTextField
            End Get
            Set
                Me.linkTextField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property isMandatory() As Boolean
            Get
                Return Me.isMandatoryField
            End Get
            Set
                Me.isMandatoryField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property isMandatorySpecified() As Boolean
            Get
                Return Me.isMandatoryFieldSpecified
            End Get
            Set
                Me.isMandatoryFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property checkSpelling() As Boolean
            Get
                Return Me.checkSpellingField
            End Get
            Set
                Me.checkSpellingField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property checkSpellingSpecified() As Boolean
            Get
                Return Me.checkSpellingFieldSpecified
            End Get
            Set
                Me.checkSpellingFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property maxLength() As Long
            Get
                Return Me.maxLengthField
            End Get
            Set
                ' Stored as given with no bounds check; it is only sent once maxLengthSpecified is
                ' True.
                Me.maxLengthField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property maxLengthSpecified() As Boolean
            Get
                Return Me.maxLengthFieldSpecified
            End Get
            Set
                Me.maxLengthFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property minValue() As Double
            Get
                Return Me.minValueField
            End Get
            Set
                ' Any Double is stored as given; it is only sent once minValueSpecified is True.
                Me.minValueField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property minValueSpecified() As Boolean
            Get
                ' Gates minValue; a deserialized True means the element was present in the input.
                Return Me.minValueFieldSpecified
            End Get
            Set
                Me.minValueFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property maxValue() As Double
            Get
                Return Me.maxValueField
            End Get
            Set
                ' Stored without checking against minValue; it is only sent once maxValueSpecified
                ' is True.
                Me.maxValueField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property maxValueSpecified() As Boolean
            Get
                Return Me.maxValueFieldSpecified
            End Get
            Set
                Me.maxValueFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property defaultChecked() As Boolean
            Get
                Return Me.defaultCheckedField
            End Get
            Set
                ' Changing this leaves defaultCheckedSpecified as it was, so the two must be set
                ' together.
                Me.defaultCheckedField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property defaultCheckedSpecified() As Boolean
            Get
                Return Me.defaultCheckedFieldSpecified
            End Get
            Set
                Me.defaultCheckedFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property defaultValue() As String
            Get
                Return Me.defaultValueField
            End Get
            Set
                Me.defaultValueField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property isFormula() As Boolean
            Get
                Return Me.isFormulaField
            End Get
            Set
                ' As with the other Booleans, the value travels only once isFormulaSpecified is
                ' also True.
                Me.isFormulaField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property isFormulaSpecified() As Boolean
            Get
                Return Me.isFormulaFieldSpecified
            End Get
            Set
                Me.isFormulaFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property defaultSelection() As RecordRef
            Get
                Return Me.defaultSelectionField
            End Get
            Set
                Me.defaultSelectionField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property dynamicDefault() As CustomizationDynamicDefault
            Get
                Return Me.dynamicDefaultField
            End Get
            Set
                ' Assigning a dynamic default does not set dynamicDefaultSpecified; without that
                ' flag it is not written.
                Me.dynamicDefaultField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property dynamicDefaultSpecified() As Boolean
            Get
                Return Me.dynamicDefaultFieldSpecified
            End Get
            Set
                Me.dynamicDefaultFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property searchDefault() As RecordRef
            Get
                Return Me.searchDefaultField
            End Get
            Set
                Me.searchDefaultField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property searchCompareField() As RecordRef
            Get
                Return Me.searchCompareFieldField
            End Get
            Set
                Me.searchCompareFieldField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property sourceList() As RecordRef
            Get
                Return Me.sourceListField
            End Get
            Set
                Me.sourceListField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property sourceFrom() As RecordRef
            Get
                Return Me.sourceFromField
            End Get
            Set
                Me.sourceFromField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property sourceFilterBy() As RecordRef
            Get
                Return Me.sourceFilterByField
            End Get
            Set
                Me.sourceFilterByField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property customSegment() As RecordRef
            Get
                Return Me.customSegmentField
            End Get
            Set
                Me.customSegmentField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property filterList() As OtherCustomFieldFilterList
            Get
                ' Returns the held list instance itself, so changes made through this reference
                ' are what gets serialized with this field.
                Return Me.filterListField
            End Get
            Set
                Me.filterListField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property accessLevel() As CustomizationAccessLevel
            Get
                Return Me.accessLevelField
            End Get
            Set
                ' Assigning an access level does not set accessLevelSpecified; without that flag
                ' it is not written.
                Me.accessLevelField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property accessLevelSpecified() As Boolean
            Get
                ' Gates accessLevel; False means the element is omitted even if a level was
                ' assigned.
                Return Me.accessLevelFieldSpecified
            End Get
            Set
                Me.accessLevelFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property searchLevel() As CustomizationSearchLevel
            Get
                Return Me.searchLevelField
            End Get
            Set
                Me.searchLevelField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property searchLevelSpecified() As Boolean
            Get
                ' Gates searchLevel in the same way that accessLevelSpecified gates accessLevel.
                Return Me.searchLevelFieldSpecified
            End Get
            Set
                Me.searchLevelFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property roleAccessList() As CustomFieldRoleAccessList
            Get
                Return Me.roleAccessListField
            End Get
            Set
                Me.roleAccessListField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property deptAccessList() As CustomFieldDepartmentAccessList
            Get
                Return Me.deptAccessListField
            End Get
            Set
                Me.deptAccessListField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property subAccessList() As CustomFieldSubAccessList
            Get
                Return Me.subAccessListField
            End Get
            Set
                Me.subAccessListField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property translationsList() As CustomFieldTranslationsList
            Get
                Return Me.translationsListField
            End Get
            Set
                Me.translationsListField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property internalId() As String
            Get
                Return Me.internalIdField
            End Get
            Set
                ' Accepts any string, including Nothing, which removes the attribute from the
                ' output.
                Me.internalIdField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:customization_2023_2.setup.webservices.netsuite.com")>  _
    Partial Public Class OtherCustomFieldFilterList
        
        ''' <summary>
        ''' Same layout as ItemCustomFieldFilterList but holding OtherCustomFieldFilter entries,
        ''' each written as a repeated filter element with no wrapper.
        ''' </summary>
        Private filterField() As OtherCustomFieldFilter
        
        ''' <summary>
        ''' Starts True; together with DefaultValue(true) on its property, only a False value is
        ''' ever written as the replaceAll attribute.
        ''' </summary>
        Private replaceAllField As Boolean = true
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("filter")>  _
        Public Property filter() As OtherCustomFieldFilter()
            Get
                Return Me.filterField
            End Get
            Set
                ' Stores the given array reference; Nothing is allowed and simply yields no filter
                ' elements.
                Me.filterField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute(),  _
         System.ComponentModel.DefaultValueAttribute(true)>  _
        Public Property replaceAll() As Boolean
            Get
                Return Me.replaceAllField
            End Get
            Set
                ' Set False to have replaceAll written out explicitly; True restores the
                ' omitted-attribute state.
                Me.replaceAllField = value
            End Set
        End Property
    End Class
    
End Namespace
