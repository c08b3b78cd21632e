' Defines plain data classes that XmlSerializer turns into XML and reads back for a web service:
' custom record translation lists, merchandise hierarchy nodes with their version rows, payment
' card tokens, general tokens, payment cards, and bill-of-materials revisions with their component
' rows. Each public property only reads or writes a private backing field, with no checks, so the
' serializer's attributes decide the XML shape. Every value-type property except the three
' replaceAll attributes has an XmlIgnore'd companion ending in Specified, and a caller must set
' that flag to True for the value to be written. Child lists are wrapper objects that hold an
' array of rows and a replaceAll attribute, and records hold them by reference. Because nothing
' here validates, converts or links fields, any rule between values, such as dates in order or
' quantities that agree, is left to the caller and the service.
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
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:customization_2023_2.setup.webservices.netsuite.com")>  _
    Public Class CustomRecordTranslationsList
        
        ''' <summary>
        ''' One row per translation; XmlElementAttribute writes the array as repeated
        ''' customRecordTranslations elements directly inside the list element with no extra
        ''' wrapper, so a Nothing array and an empty array both produce zero child elements.
        ''' DebuggerStepThrough on the class makes the debugger step over these accessors, so set
        ''' breakpoints inside them rather than stepping in.
        ''' </summary>
        Private customRecordTranslationsField() As CustomRecordTranslations
        
        ''' <summary>
        ''' The initializer and DefaultValue(true) agree, so XmlSerializer writes replaceAll only
        ''' when it is False (for example replaceAll="false"); when the attribute is absent on read,
        ''' the constructor's True stays in place, so the value survives a round trip.
        ''' </summary>
        Private replaceAllField As Boolean = true
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("customRecordTranslations")>  _
        Public Property customRecordTranslations() As CustomRecordTranslations()
            Get
                ' Returns the stored array reference, not a copy, so a caller who edits an element
                ' of the returned array changes this object's contents too.
                Return Me.customRecordTranslationsField
            End Get
            Set
                ' Stores the passed array as given; Nothing is accepted and simply means no
                ' translation rows are written.
                Me.customRecordTranslationsField = value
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
                ' The flag is stored independently of the array, so it is sent whether the list
                ' holds zero, one or many rows.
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
    Public Class CustomRecordTranslations
        
        ''' <summary>
        ''' locale is an enum and therefore a value type that can never be Nothing, which is why it
        ''' needs the localeSpecified flag below to say whether it should appear in the XML at all.
        ''' </summary>
        Private localeField As Language
        
        ''' <summary>
        ''' XmlSerializer looks for a Boolean member named after the value plus "Specified": when
        ''' writing, it emits locale only if this flag is True, and when reading it sets the flag
        ''' True after finding a locale element; a new instance starts False, so setting locale
        ''' alone sends nothing.
        ''' </summary>
        Private localeFieldSpecified As Boolean
        
        ''' <summary>
        ''' language and label are strings; a Nothing string is omitted from the output, so these
        ''' need no companion flag, while an empty string is still written as an empty element.
        ''' </summary>
        Private languageField As String
        
        Private labelField As String
        
        '''<remarks/>
        Public Property locale() As Language
            Get
                Return Me.localeField
            End Get
            Set
                ' Assigning locale does not touch localeSpecified; code that sets a locale must
                ' also set the flag, or the value stays local to this object.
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
                ' Setting this True while locale still holds its default makes the serializer
                ' write that default enum value, so the flag alone decides presence, not whether
                ' locale was ever assigned.
                Me.localeFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property language() As String
            Get
                Return Me.languageField
            End Get
            Set
                Me.languageField = value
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
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Public Class MerchandiseHierarchyNode
        Inherits Record
        
        ''' <summary>
        ''' name and description are written as child elements in the accounting lists namespace
        ''' given on the class, and each is left out when Nothing; fields inherited from Record sit
        ''' alongside them.
        ''' </summary>
        Private nameField As String
        
        Private descriptionField As String
        
        ''' <summary>
        ''' When this reference is Nothing no hierarchyVersionsList element is written; a
        ''' non-Nothing wrapper with a Nothing array is still written as an empty element, and since
        ''' its replaceAll defaults to False that element carries no attribute.
        ''' </summary>
        Private hierarchyVersionsListField As MerchandiseHierarchyNodeHierarchyVersionsList
        
        ''' <summary>
        ''' XmlAttributeAttribute puts internalId on the record's own start tag rather than as a
        ''' child element; a Nothing value omits the attribute, and nothing here requires either
        ''' identifier to be set.
        ''' </summary>
        Private internalIdField As String
        
        ''' <summary>
        ''' externalId is stored independently of internalId; setting both sends both attributes,
        ''' and the class does not check that they refer to the same record.
        ''' </summary>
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
        Public Property description() As String
            Get
                Return Me.descriptionField
            End Get
            Set
                Me.descriptionField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property hierarchyVersionsList() As MerchandiseHierarchyNodeHierarchyVersionsList
            Get
                ' Returns the live wrapper, so rows added through it change what this node will
                ' serialize.
                Return Me.hierarchyVersionsListField
            End Get
            Set
                Me.hierarchyVersionsListField = value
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
    Public Class MerchandiseHierarchyNodeHierarchyVersionsList
        
        ''' <summary>
        ''' Each array item becomes a merchandiseHierarchyNodeHierarchyVersions element placed
        ''' directly inside the wrapper, in array order; for example a two-item array writes two
        ''' sibling elements.
        ''' </summary>
        Private merchandiseHierarchyNodeHierarchyVersionsField() As MerchandiseHierarchyNodeHierarchyVersions
        
        ''' <summary>
        ''' Unlike the translation and component lists, replaceAll here starts False with
        ''' DefaultValue(false), so the attribute is written only after a caller sets it True. The
        ''' initializer and DefaultValue must stay equal: if the initializer were True with
        ''' DefaultValue(false), setting False would omit the attribute and reading it back would
        ''' yield True.
        ''' </summary>
        Private replaceAllField As Boolean = false
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("merchandiseHierarchyNodeHierarchyVersions")>  _
        Public Property merchandiseHierarchyNodeHierarchyVersions() As MerchandiseHierarchyNodeHierarchyVersions()
            Get
                Return Me.merchandiseHierarchyNodeHierarchyVersionsField
            End Get
            Set
                ' Replaces the whole array reference; earlier rows are not merged with the new
                ' ones.
                Me.merchandiseHierarchyNodeHierarchyVersionsField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute(),  _
         System.ComponentModel.DefaultValueAttribute(false)>  _
        Public Property replaceAll() As Boolean
            Get
                Return Me.replaceAllField
            End Get
            Set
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
    Public Class MerchandiseHierarchyNodeHierarchyVersions
        
        ''' <summary>
        ''' One row tying the node to a hierarchy version, with its level, parent node and date
        ''' range. isIncluded is a Boolean, so without isIncludedSpecified there would be no way to
        ''' tell an explicit False from not set.
        ''' </summary>
        Private isIncludedField As Boolean
        
        Private isIncludedFieldSpecified As Boolean
        
        ''' <summary>
        ''' hierarchyVersion, hierarchyLevel and parentNode are RecordRef references; each is simply
        ''' omitted when Nothing, so a row can be sent with any subset of them.
        ''' </summary>
        Private hierarchyVersionField As RecordRef
        
        ''' <summary>
        ''' A fresh Date holds Date.MinValue; because startDate is written only when
        ''' startDateSpecified is True, an untouched row sends no start date instead of that minimum
        ''' value.
        ''' </summary>
        Private startDateField As Date
        
        Private startDateFieldSpecified As Boolean
        
        ''' <summary>
        ''' endDate has its own flag and is never compared with startDate here, so a row can carry
        ''' either date, both, or neither, in any order the caller sets.
        ''' </summary>
        Private endDateField As Date
        
        Private endDateFieldSpecified As Boolean
        
        Private hierarchyLevelField As RecordRef
        
        Private parentNodeField As RecordRef
        
        '''<remarks/>
        Public Property isIncluded() As Boolean
            Get
                Return Me.isIncludedField
            End Get
            Set
                ' Writing isIncluded leaves isIncludedSpecified unchanged; both assignments are
                ' needed to send the value.
                Me.isIncludedField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property isIncludedSpecified() As Boolean
            Get
                Return Me.isIncludedFieldSpecified
            End Get
            Set
                ' Setting this True with isIncluded left at its default writes an explicit
                ' isIncluded element with the value false, which is different from sending no
                ' element.
                Me.isIncludedFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property hierarchyVersion() As RecordRef
            Get
                Return Me.hierarchyVersionField
            End Get
            Set
                Me.hierarchyVersionField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property startDate() As Date
            Get
                Return Me.startDateField
            End Get
            Set
                ' Example: assigning a start date without setting startDateSpecified leaves the
                ' XML without a startDate element; setting the flag True as well produces one.
                Me.startDateField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property startDateSpecified() As Boolean
            Get
                Return Me.startDateFieldSpecified
            End Get
            Set
                ' Set True by XmlSerializer when a startDate element is read, so after
                ' deserialization this flag tells whether the service sent a start date.
                Me.startDateFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property endDate() As Date
            Get
                Return Me.endDateField
            End Get
            Set
                Me.endDateField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property endDateSpecified() As Boolean
            Get
                Return Me.endDateFieldSpecified
            End Get
            Set
                ' Clearing this flag is how a caller drops endDate from the output without having
                ' to reset the stored date.
                Me.endDateFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property hierarchyLevel() As RecordRef
            Get
                Return Me.hierarchyLevelField
            End Get
            Set
                Me.hierarchyLevelField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property parentNode() As RecordRef
            Get
                Return Me.parentNodeField
            End Get
            Set
                Me.parentNodeField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Public Class PaymentCardToken
        Inherits Record
        
        ''' <summary>
        ''' Holds a stored card token with its owner, payment method, status flags, token details
        ''' and descriptive card data; its nine value-type members each have a Specified flag.
        ''' entity and paymentMethod are RecordRef references omitted when Nothing.
        ''' </summary>
        Private entityField As RecordRef
        
        ''' <summary>
        ''' mask, memo and the other string members are stored and written exactly as assigned, with
        ''' no format or length checks; for example a cardLastFourDigits value of any length is
        ''' accepted unchanged.
        ''' </summary>
        Private maskField As String
        
        Private paymentMethodField As RecordRef
        
        Private memoField As String
        
        ''' <summary>
        ''' state is an enum written only when stateSpecified is True; the class does not derive it
        ''' from isInactive or any other member.
        ''' </summary>
        Private stateField As PaymentInstrumentState
        
        Private stateFieldSpecified As Boolean
        
        ''' <summary>
        ''' isInactive, preserveOnFile and isDefault are independent Booleans, each with its own
        ''' flag; to send only isDefault = True, set isDefault and isDefaultSpecified and leave the
        ''' other two flags False so those elements are absent.
        ''' </summary>
        Private isInactiveField As Boolean
        
        Private isInactiveFieldSpecified As Boolean
        
        Private preserveOnFileField As Boolean
        
        Private preserveOnFileFieldSpecified As Boolean
        
        Private isDefaultField As Boolean
        
        Private isDefaultFieldSpecified As Boolean
        
        ''' <summary>
        ''' The token is a plain String serialized as assigned whenever it is not Nothing; nothing
        ''' here ties it to tokenNamespace or tokenFamily.
        ''' </summary>
        Private tokenField As String
        
        ''' <summary>
        ''' With no DataType setting, XmlSerializer writes a Date as an xs:dateTime value, so the
        ''' time of day and the value's Kind affect the text that is sent, not only the calendar
        ''' day.
        ''' </summary>
        Private tokenExpirationDateField As Date
        
        Private tokenExpirationDateFieldSpecified As Boolean
        
        ''' <summary>
        ''' tokenFamily is an enum with its own flag; leaving tokenFamilySpecified False sends no
        ''' family even though the field holds the enum's default value.
        ''' </summary>
        Private tokenFamilyField As TokenFamily
        
        Private tokenFamilyFieldSpecified As Boolean
        
        Private tokenNamespaceField As String
        
        Private cardIssuerIdNumberField As String
        
        ''' <summary>
        ''' cardBrand and cardType are separate enums with separate flags, so a token can carry a
        ''' brand without a type or the reverse.
        ''' </summary>
        Private cardBrandField As PaymentCardBrand
        
        Private cardBrandFieldSpecified As Boolean
        
        Private cardTypeField As PaymentCardType
        
        Private cardTypeFieldSpecified As Boolean
        
        Private cardNameOnCardField As String
        
        Private cardLastFourDigitsField As String
        
        ''' <summary>
        ''' cardExpirationDate follows the same Specified rule as tokenExpirationDate, and the two
        ''' dates are kept apart with no check between them.
        ''' </summary>
        Private cardExpirationDateField As Date
        
        Private cardExpirationDateFieldSpecified As Boolean
        
        ''' <summary>
        ''' internalId and externalId are attributes on the record element, as in the other record
        ''' classes in this file; a Nothing value leaves the attribute out.
        ''' </summary>
        Private internalIdField As String
        
        Private externalIdField As String
        
        '''<remarks/>
        Public Property entity() As RecordRef
            Get
                Return Me.entityField
            End Get
            Set
                Me.entityField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property mask() As String
            Get
                Return Me.maskField
            End Get
            Set
                Me.maskField = value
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
        Public Property memo() As String
            Get
                Return Me.memoField
            End Get
            Set
                Me.memoField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property state() As PaymentInstrumentState
            Get
                Return Me.stateField
            End Get
            Set
                ' Assigning state does not set stateSpecified; for example state assigned with the
                ' flag still False produces XML with no state element.
                Me.stateField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property stateSpecified() As Boolean
            Get
                Return Me.stateFieldSpecified
            End Get
            Set
                Me.stateFieldSpecified = value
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
        Public Property preserveOnFile() As Boolean
            Get
                Return Me.preserveOnFileField
            End Get
            Set
                Me.preserveOnFileField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property preserveOnFileSpecified() As Boolean
            Get
                Return Me.preserveOnFileFieldSpecified
            End Get
            Set
                Me.preserveOnFileFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property isDefault() As Boolean
            Get
                Return Me.isDefaultField
            End Get
            Set
                Me.isDefaultField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property isDefaultSpecified() As Boolean
            Get
                Return Me.isDefaultFieldSpecified
            End Get
            Set
                Me.isDefaultFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property token() As String
            Get
                Return Me.tokenField
            End Get
            Set
                Me.tokenField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property tokenExpirationDate() As Date
            Get
                Return Me.tokenExpirationDateField
            End Get
            Set
                ' Storing a new expiration date leaves the flag as it was, so a flag set earlier
                ' will cause the new date to be sent.
                Me.tokenExpirationDateField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property tokenExpirationDateSpecified() As Boolean
            Get
                Return Me.tokenExpirationDateFieldSpecified
            End Get
            Set
                Me.tokenExpirationDateFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property tokenFamily() As TokenFamily
            Get
                Return Me.tokenFamilyField
            End Get
            Set
                Me.tokenFamilyField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property tokenFamilySpecified() As Boolean
            Get
                Return Me.tokenFamilyFieldSpecified
            End Get
            Set
                Me.tokenFamilyFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property tokenNamespace() As String
            Get
                Return Me.tokenNamespaceField
            End Get
            Set
                Me.tokenNamespaceField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property cardIssuerIdNumber() As String
            Get
                Return Me.cardIssuerIdNumberField
            End Get
            Set
                Me.cardIssuerIdNumberField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property cardBrand() As PaymentCardBrand
            Get
                Return Me.cardBrandField
            End Get
            Set
                ' Changing cardBrand alone is not enough to send it; cardBrandSpecified must also
                ' be True.
                Me.cardBrandField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property cardBrandSpecified() As Boolean
            Get
                Return Me.cardBrandFieldSpecified
            End Get
            Set
                Me.cardBrandFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property cardType() As PaymentCardType
            Get
                Return Me.cardTypeField
            End Get
            Set
                Me.cardTypeField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property cardTypeSpecified() As Boolean
            Get
                Return Me.cardTypeFieldSpecified
            End Get
            Set
                Me.cardTypeFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property cardNameOnCard() As String
            Get
                Return Me.cardNameOnCardField
            End Get
            Set
                Me.cardNameOnCardField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property cardLastFourDigits() As String
            Get
                Return Me.cardLastFourDigitsField
            End Get
            Set
                Me.cardLastFourDigitsField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property cardExpirationDate() As Date
            Get
                Return Me.cardExpirationDateField
            End Get
            Set
                Me.cardExpirationDateField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property cardExpirationDateSpecified() As Boolean
            Get
                Return Me.cardExpirationDateFieldSpecified
            End Get
            Set
                Me.cardExpirationDateFieldSpecified = value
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
    Public Class GeneralToken
        Inherits Record
        
        ''' <summary>
        ''' Has the same properties as PaymentCardToken minus its six card-specific ones, plus
        ''' supportedOperationsList; the two classes share only Record as a base, so a change to a
        ''' common field has to be made in each class.
        ''' </summary>
        Private entityField As RecordRef
        
        Private maskField As String
        
        ''' <summary>
        ''' An array of enum values that, per XmlArrayItemAttribute, is written inside a
        ''' supportedOperationsList wrapper element with each value as a child named
        ''' GeneralTokenSupportedOperationsList; two operations give one wrapper holding two such
        ''' children, an empty array gives an empty wrapper, and Nothing gives no wrapper at all.
        ''' </summary>
        Private supportedOperationsListField() As PaymentInstrumentSupportedOperation
        
        Private paymentMethodField As RecordRef
        
        Private memoField As String
        
        ''' <summary>
        ''' state and the three Booleans that follow behave like their counterparts in
        ''' PaymentCardToken: each is written only when its own Specified flag is True.
        ''' </summary>
        Private stateField As PaymentInstrumentState
        
        Private stateFieldSpecified As Boolean
        
        Private isInactiveField As Boolean
        
        Private isInactiveFieldSpecified As Boolean
        
        Private preserveOnFileField As Boolean
        
        Private preserveOnFileFieldSpecified As Boolean
        
        Private isDefaultField As Boolean
        
        Private isDefaultFieldSpecified As Boolean
        
        ''' <summary>
        ''' token and tokenNamespace are plain strings sent as assigned whenever they are not
        ''' Nothing.
        ''' </summary>
        Private tokenField As String
        
        ''' <summary>
        ''' Written as an xs:dateTime only when tokenExpirationDateSpecified is True; otherwise the
        ''' element is left out regardless of the stored value.
        ''' </summary>
        Private tokenExpirationDateField As Date
        
        Private tokenExpirationDateFieldSpecified As Boolean
        
        Private tokenFamilyField As TokenFamily
        
        Private tokenFamilyFieldSpecified As Boolean
        
        Private tokenNamespaceField As String
        
        ''' <summary>
        ''' Serialized as attributes on the GeneralToken element rather than as child elements.
        ''' </summary>
        Private internalIdField As String
        
        Private externalIdField As String
        
        '''<remarks/>
        Public Property entity() As RecordRef
            Get
                Return Me.entityField
            End Get
            Set
                Me.entityField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property mask() As String
            Get
                Return Me.maskField
            End Get
            Set
                Me.maskField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlArrayItemAttribute("GeneralTokenSupportedOperationsList", IsNullable:=false)>  _
        Public Property supportedOperationsList() As PaymentInstrumentSupportedOperation()
            Get
                ' Returns the stored array itself, so editing its items changes what this object
                ' will serialize.
                Return Me.supportedOperationsListField
            End Get
            Set
                ' Stores the array reference without a copy or de-duplication; a repeated
                ' operation value is written as many times as it occurs.
                Me.supportedOperationsListField = value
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
        Public Property memo() As String
            Get
                Return Me.memoField
            End Get
            Set
                Me.memoField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property state() As PaymentInstrumentState
            Get
                Return Me.stateField
            End Get
            Set
                Me.stateField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property stateSpecified() As Boolean
            Get
                Return Me.stateFieldSpecified
            End Get
            Set
                Me.stateFieldSpecified = value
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
        Public Property preserveOnFile() As Boolean
            Get
                Return Me.preserveOnFileField
            End Get
            Set
                Me.preserveOnFileField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property preserveOnFileSpecified() As Boolean
            Get
                Return Me.preserveOnFileFieldSpecified
            End Get
            Set
                Me.preserveOnFileFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property isDefault() As Boolean
            Get
                Return Me.isDefaultField
            End Get
            Set
                Me.isDefaultField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property isDefaultSpecified() As Boolean
            Get
                Return Me.isDefaultFieldSpecified
            End Get
            Set
                Me.isDefaultFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property token() As String
            Get
                Return Me.tokenField
            End Get
            Set
                Me.tokenField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property tokenExpirationDate() As Date
            Get
                Return Me.tokenExpirationDateField
            End Get
            Set
                Me.tokenExpirationDateField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property tokenExpirationDateSpecified() As Boolean
            Get
                Return Me.tokenExpirationDateFieldSpecified
            End Get
            Set
                Me.tokenExpirationDateFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property tokenFamily() As TokenFamily
            Get
                Return Me.tokenFamilyField
            End Get
            Set
                ' Assigning tokenFamily does not mark it as specified; set tokenFamilySpecified as
                ' well to send it.
                Me.tokenFamilyField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property tokenFamilySpecified() As Boolean
            Get
                Return Me.tokenFamilyFieldSpecified
            End Get
            Set
                Me.tokenFamilyFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property tokenNamespace() As String
            Get
                Return Me.tokenNamespaceField
            End Get
            Set
                Me.tokenNamespaceField = value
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
    Public Class PaymentCard
        Inherits Record
        
        ''' <summary>
        ''' Holds card details directly, with the shared instrument fields in between:
        ''' lastFourDigits and issuerIdNumber are plain strings, and its eight value-type members
        ''' each rely on a Specified flag to appear in the XML.
        ''' </summary>
        Private lastFourDigitsField As String
        
        Private issuerIdNumberField As String
        
        ''' <summary>
        ''' entity and paymentMethod are RecordRef references that are omitted when Nothing.
        ''' </summary>
        Private entityField As RecordRef
        
        Private maskField As String
        
        Private paymentMethodField As RecordRef
        
        Private memoField As String
        
        ''' <summary>
        ''' state and the three Boolean status members are each sent only when their own Specified
        ''' flag is True, exactly as in the two token classes.
        ''' </summary>
        Private stateField As PaymentInstrumentState
        
        Private stateFieldSpecified As Boolean
        
        Private isInactiveField As Boolean
        
        Private isInactiveFieldSpecified As Boolean
        
        Private preserveOnFileField As Boolean
        
        Private preserveOnFileFieldSpecified As Boolean
        
        Private isDefaultField As Boolean
        
        Private isDefaultFieldSpecified As Boolean
        
        ''' <summary>
        ''' cardNumber is held and serialized exactly as assigned; the class derives neither
        ''' lastFourDigits, issuerIdNumber nor mask from it, so those must be set separately if they
        ''' are wanted.
        ''' </summary>
        Private cardNumberField As String
        
        ''' <summary>
        ''' expirationDate is written as xs:dateTime only while expirationDateSpecified is True; a
        ''' fresh instance holds Date.MinValue with the flag False, so no date is sent.
        ''' </summary>
        Private expirationDateField As Date
        
        Private expirationDateFieldSpecified As Boolean
        
        ''' <summary>
        ''' cardBrand and cardType are independent enums, each gated by its own flag.
        ''' </summary>
        Private cardBrandField As PaymentCardBrand
        
        Private cardBrandFieldSpecified As Boolean
        
        Private cardTypeField As PaymentCardType
        
        Private cardTypeFieldSpecified As Boolean
        
        ''' <summary>
        ''' nameOnCard, street and zipCode are strings with no format checks and are left out when
        ''' Nothing.
        ''' </summary>
        Private nameOnCardField As String
        
        Private streetField As String
        
        Private zipCodeField As String
        
        ''' <summary>
        ''' validFromDate has its own flag and is not compared with expirationDate, so either, both
        ''' or neither may be sent.
        ''' </summary>
        Private validFromDateField As Date
        
        Private validFromDateFieldSpecified As Boolean
        
        ''' <summary>
        ''' issueNumber is a String, so leading zeros in a value such as "01" are kept as typed.
        ''' </summary>
        Private issueNumberField As String
        
        ''' <summary>
        ''' Written as attributes on the PaymentCard element.
        ''' </summary>
        Private internalIdField As String
        
        Private externalIdField As String
        
        '''<remarks/>
        Public Property lastFourDigits() As String
            Get
                Return Me.lastFourDigitsField
            End Get
            Set
                Me.lastFourDigitsField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property issuerIdNumber() As String
            Get
                Return Me.issuerIdNumberField
            End Get
            Set
                Me.issuerIdNumberField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property entity() As RecordRef
            Get
                Return Me.entityField
            End Get
            Set
                Me.entityField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property mask() As String
            Get
                Return Me.maskField
            End Get
            Set
                Me.maskField = value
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
        Public Property memo() As String
            Get
                Return Me.memoField
            End Get
            Set
                Me.memoField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property state() As PaymentInstrumentState
            Get
                Return Me.stateField
            End Get
            Set
                Me.stateField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property stateSpecified() As Boolean
            Get
                Return Me.stateFieldSpecified
            End Get
            Set
                Me.stateFieldSpecified = value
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
        Public Property preserveOnFile() As Boolean
            Get
                Return Me.preserveOnFileField
            End Get
            Set
                Me.preserveOnFileField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property preserveOnFileSpecified() As Boolean
            Get
                Return Me.preserveOnFileFieldSpecified
            End Get
            Set
                Me.preserveOnFileFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property isDefault() As Boolean
            Get
                Return Me.isDefaultField
            End Get
            Set
                Me.isDefaultField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property isDefaultSpecified() As Boolean
            Get
                Return Me.isDefaultFieldSpecified
            End Get
            Set
                Me.isDefaultFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property cardNumber() As String
            Get
                Return Me.cardNumberField
            End Get
            Set
                ' Stores the number as given, without trimming spaces or removing separators.
                Me.cardNumberField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property expirationDate() As Date
            Get
                Return Me.expirationDateField
            End Get
            Set
                Me.expirationDateField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property expirationDateSpecified() As Boolean
            Get
                Return Me.expirationDateFieldSpecified
            End Get
            Set
                ' Set True by XmlSerializer when an expirationDate element is read, which lets a
                ' reader tell a received date from the default.
                Me.expirationDateFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property cardBrand() As PaymentCardBrand
            Get
                Return Me.cardBrandField
            End Get
            Set
                Me.cardBrandField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property cardBrandSpecified() As Boolean
            Get
                Return Me.cardBrandFieldSpecified
            End Get
            Set
                Me.cardBrandFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property cardType() As PaymentCardType
            Get
                Return Me.cardTypeField
            End Get
            Set
                Me.cardTypeField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property cardTypeSpecified() As Boolean
            Get
                Return Me.cardTypeFieldSpecified
            End Get
            Set
                Me.cardTypeFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property nameOnCard() As String
            Get
                Return Me.nameOnCardField
            End Get
            Set
                Me.nameOnCardField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property street() As String
            Get
                Return Me.streetField
            End Get
            Set
                Me.streetField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property zipCode() As String
            Get
                Return Me.zipCodeField
            End Get
            Set
                Me.zipCodeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property validFromDate() As Date
            Get
                Return Me.validFromDateField
            End Get
            Set
                Me.validFromDateField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property validFromDateSpecified() As Boolean
            Get
                Return Me.validFromDateFieldSpecified
            End Get
            Set
                Me.validFromDateFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property issueNumber() As String
            Get
                Return Me.issueNumberField
            End Get
            Set
                Me.issueNumberField = value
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
    Public Class BomRevision
        Inherits Record
        
        ''' <summary>
        ''' A revision of a bill of materials with its form, dates, component rows and custom
        ''' fields. customForm and billOfMaterials are RecordRef references omitted when Nothing.
        ''' </summary>
        Private customFormField As RecordRef
        
        Private nameField As String
        
        ''' <summary>
        ''' createdDate is never set by this class; it holds whatever a caller or the deserializer
        ''' put there and is written only when createdDateSpecified is True.
        ''' </summary>
        Private createdDateField As Date
        
        Private createdDateFieldSpecified As Boolean
        
        Private billOfMaterialsField As RecordRef
        
        ''' <summary>
        ''' memo is a plain string; a Nothing value omits it while an empty string writes an empty
        ''' element.
        ''' </summary>
        Private memoField As String
        
        ''' <summary>
        ''' isInactive needs isInactiveSpecified True to be sent, so an untouched revision sends no
        ''' inactive flag at all rather than false.
        ''' </summary>
        Private isInactiveField As Boolean
        
        Private isInactiveFieldSpecified As Boolean
        
        ''' <summary>
        ''' effectiveStartDate and effectiveEndDate each have their own flag; for example, assigning
        ''' a start date and setting only effectiveStartDateSpecified writes a start date and no end
        ''' date.
        ''' </summary>
        Private effectiveStartDateField As Date
        
        Private effectiveStartDateFieldSpecified As Boolean
        
        Private effectiveEndDateField As Date
        
        Private effectiveEndDateFieldSpecified As Boolean
        
        ''' <summary>
        ''' componentList holds the revision's component rows in a BomRevisionComponentList wrapper;
        ''' when Nothing the element is absent, and an untouched wrapper carries no replaceAll
        ''' attribute because its default True is not written.
        ''' </summary>
        Private componentListField As BomRevisionComponentList
        
        ''' <summary>
        ''' Per XmlArrayItemAttribute, written as a customFieldList wrapper in this class's
        ''' namespace whose children are customField elements in the core platform namespace; three
        ''' entries give one wrapper with three customField children, and Nothing entries are
        ''' skipped because IsNullable is False.
        ''' </summary>
        Private customFieldListField() As CustomFieldRef
        
        ''' <summary>
        ''' internalId and externalId become attributes on the revision's element.
        ''' </summary>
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
        Public Property createdDate() As Date
            Get
                Return Me.createdDateField
            End Get
            Set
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
        Public Property billOfMaterials() As RecordRef
            Get
                Return Me.billOfMaterialsField
            End Get
            Set
                Me.billOfMaterialsField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property memo() As String
            Get
                Return Me.memoField
            End Get
            Set
                Me.memoField = value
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
        Public Property effectiveStartDate() As Date
            Get
                Return Me.effectiveStartDateField
            End Get
            Set
                ' Assigning a date here does not set effectiveStartDateSpecified; both are needed
                ' for the date to be sent.
                Me.effectiveStartDateField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property effectiveStartDateSpecified() As Boolean
            Get
                Return Me.effectiveStartDateFieldSpecified
            End Get
            Set
                Me.effectiveStartDateFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property effectiveEndDate() As Date
            Get
                Return Me.effectiveEndDateField
            End Get
            Set
                Me.effectiveEndDateField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property effectiveEndDateSpecified() As Boolean
            Get
                Return Me.effectiveEndDateFieldSpecified
            End Get
            Set
                ' Clearing this flag removes the end date from the output without changing the
                ' stored value.
                Me.effectiveEndDateFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property componentList() As BomRevisionComponentList
            Get
                Return Me.componentListField
            End Get
            Set
                ' Replaces the whole wrapper reference; the previous wrapper and its rows are no
                ' longer referenced by this revision.
                Me.componentListField = value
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
    Public Class BomRevisionComponentList
        
        ''' <summary>
        ''' Each component row becomes a bomRevisionComponent element placed directly inside the
        ''' list element, in array order; a Nothing or empty array writes no rows.
        ''' </summary>
        Private bomRevisionComponentField() As BomRevisionComponent
        
        ''' <summary>
        ''' Starts True with a matching DefaultValue(true), so the replaceAll attribute appears only
        ''' when set to False, and reading back an element without it yields True again.
        ''' </summary>
        Private replaceAllField As Boolean = true
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("bomRevisionComponent")>  _
        Public Property bomRevisionComponent() As BomRevisionComponent()
            Get
                Return Me.bomRevisionComponentField
            End Get
            Set
                Me.bomRevisionComponentField = value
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
    Public Class BomRevisionComponent
        
        ''' <summary>
        ''' One component row of a revision. item and units are RecordRef references, each left out
        ''' when Nothing, and nothing here checks that the units suit the item.
        ''' </summary>
        Private itemField As RecordRef
        
        ''' <summary>
        ''' description is a plain string written as assigned when not Nothing.
        ''' </summary>
        Private descriptionField As String
        
        ''' <summary>
        ''' componentYield is a Double defaulting to 0 and is written only when
        ''' componentYieldSpecified is True; XmlSerializer formats it in invariant form, so 97.5 is
        ''' written as "97.5" whatever the thread culture is.
        ''' </summary>
        Private componentYieldField As Double
        
        Private componentYieldFieldSpecified As Boolean
        
        ''' <summary>
        ''' bomQuantity and quantity are separate Doubles with separate flags, and the class never
        ''' relates them; for example quantity = 2.5 with quantitySpecified True writes a quantity
        ''' element with 2.5 while bomQuantity stays absent.
        ''' </summary>
        Private bomQuantityField As Double
        
        Private bomQuantityFieldSpecified As Boolean
        
        ''' <summary>
        ''' itemSource is an enum written only when itemSourceSpecified is True.
        ''' </summary>
        Private itemSourceField As ItemSource
        
        Private itemSourceFieldSpecified As Boolean
        
        Private quantityField As Double
        
        Private quantityFieldSpecified As Boolean
        
        Private unitsField As RecordRef
        
        ''' <summary>
        ''' Unlike the record classes, this internalId has no XmlAttributeAttribute, so it is
        ''' written as a child internalId element; adding that attribute would change the XML shape
        ''' of every component row.
        ''' </summary>
        Private internalIdField As String
        
        ''' <summary>
        ''' Serialized the same way as BomRevision.customFieldList: a customFieldList wrapper
        ''' holding customField elements in the core platform namespace, with Nothing entries
        ''' skipped.
        ''' </summary>
        Private customFieldListField() As CustomFieldRef
        
        '''<remarks/>
        Public Property item() As RecordRef
            Get
                Return Me.itemField
            End Get
            Set
                Me.itemField = value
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
        Public Property componentYield() As Double
            Get
                Return Me.componentYieldField
            End Get
            Set
                ' Assigning a yield leaves componentYieldSpecified as it was, so a value of 0 can
                ' be sent deliberately by setting the flag, or held back by leaving it False.
                Me.componentYieldField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property componentYieldSpecified() As Boolean
            Get
                Return Me.componentYieldFieldSpecified
            End Get
            Set
                Me.componentYieldFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property bomQuantity() As Double
            Get
                Return Me.bomQuantityField
            End Get
            Set
                Me.bomQuantityField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property bomQuantitySpecified() As Boolean
            Get
                Return Me.bomQuantityFieldSpecified
            End Get
            Set
                Me.bomQuantityFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property itemSource() As ItemSource
            Get
                Return Me.itemSourceField
            End Get
            Set
                Me.itemSourceField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property itemSourceSpecified() As Boolean
            Get
                Return Me.itemSourceFieldSpecified
            End Get
            Set
                Me.itemSourceFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property quantity() As Double
            Get
                Return Me.quantityField
            End Get
            Set
                ' Stores the quantity unchanged; negative or zero values are not rejected here.
                Me.quantityField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property quantitySpecified() As Boolean
            Get
                Return Me.quantityFieldSpecified
            End Get
            Set
                Me.quantityFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property units() As RecordRef
            Get
                Return Me.unitsField
            End Get
            Set
                Me.unitsField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property internalId() As String
            Get
                Return Me.internalIdField
            End Get
            Set
                ' Stored as plain text and written as an element, so an empty string still writes
                ' an empty internalId element while Nothing omits it.
                Me.internalIdField = value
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
    End Class
End Namespace
