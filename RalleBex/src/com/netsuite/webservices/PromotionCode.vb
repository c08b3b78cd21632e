' Holds a record in the marketing lists namespace for XmlSerializer: text fields, several
' references, an array of references, Boolean and enum settings, an amount, two dates and three
' nested list objects. It derives from Record and carries internalId and externalId as attributes.
' Each accessor only stores or returns its field. Value-typed members, including the two
' enum-typed ones, are written only when their Specified flags are True, and the caller must
' create and assign the nested lists.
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
    ''' The XmlType namespace matches CouponCode's, so both types serialize under the marketing
    ''' lists namespace.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:marketing_2023_2.lists.webservices.netsuite.com")>  _
    Public Class PromotionCode
        Inherits Record
        
        Private implementationField As RecordRef
        
        Private customFormField As RecordRef
        
        ''' <summary>
        ''' useType is an enum, so it is a value type with a Specified flag and defaults to the
        ''' enum's zero value. XmlSerializer writes the member's name as text, or the name an
        ''' XmlEnum marker gives it, and reading text that matches no member fails deserialization.
        ''' </summary>
        Private useTypeField As PromotionCodeUseType
        
        Private useTypeFieldSpecified As Boolean
        
        ''' <summary>
        ''' displayLineDiscounts = True with its flag False sends nothing, so the flag must be set
        ''' to send either value.
        ''' </summary>
        Private displayLineDiscountsField As Boolean
        
        Private displayLineDiscountsFieldSpecified As Boolean
        
        Private codeField As String
        
        ''' <summary>
        ''' codePattern and numberToGenerate are stored independently of code. Nothing here expands
        ''' the pattern or fills code, so setting numberToGenerate to 50 only sends the number 50.
        ''' </summary>
        Private codePatternField As String
        
        Private numberToGenerateField As Long
        
        Private numberToGenerateFieldSpecified As Boolean
        
        Private descriptionField As String
        
        ''' <summary>
        ''' Array of references written inside a locationList wrapper whose children are named
        ''' recordRef in the core platform namespace. Nothing omits the wrapper, and an empty array
        ''' writes it empty.
        ''' </summary>
        Private locationListField() As RecordRef
        
        Private isInactiveField As Boolean
        
        Private isInactiveFieldSpecified As Boolean
        
        Private discountField As RecordRef
        
        ''' <summary>
        ''' rate is held as text, not a number, so it needs no Specified flag and no numeric parsing
        ''' happens here; whatever string is assigned is sent as given.
        ''' </summary>
        Private rateField As String
        
        Private discountTypeField As Boolean
        
        Private discountTypeFieldSpecified As Boolean
        
        Private applyDiscountToField As PromotionCodeApplyDiscountTo
        
        Private applyDiscountToFieldSpecified As Boolean
        
        Private freeShipMethodField As RecordRef
        
        ''' <summary>
        ''' minimumOrderAmount defaults to 0. With minimumOrderAmountSpecified False no element is
        ''' written, which differs from sending an explicit 0.
        ''' </summary>
        Private minimumOrderAmountField As Double
        
        Private minimumOrderAmountFieldSpecified As Boolean
        
        ''' <summary>
        ''' No check ties startDate to endDate: a startDate later than endDate is stored and written
        ''' as given. Each date is written only when its own flag is True, so either date can be
        ''' sent alone.
        ''' </summary>
        Private startDateField As Date
        
        Private startDateFieldSpecified As Boolean
        
        Private endDateField As Date
        
        Private endDateFieldSpecified As Boolean
        
        Private isPublicField As Boolean
        
        Private isPublicFieldSpecified As Boolean
        
        ''' <summary>
        ''' Holds a PromotionCodeCurrencyList, whose currency entries are written as repeated
        ''' currency elements and whose replaceAll attribute appears only when False. Left Nothing,
        ''' no currencyList element is written.
        ''' </summary>
        Private currencyListField As PromotionCodeCurrencyList
        
        Private excludeItemsField As Boolean
        
        Private excludeItemsFieldSpecified As Boolean
        
        Private nameField As String
        
        ''' <summary>
        ''' itemsList and partnersList are separate nested list objects. None of the three lists is
        ''' created automatically, so each reads Nothing until assigned.
        ''' </summary>
        Private itemsListField As PromotionCodeItemsList
        
        Private partnersListField As PromotionCodePartnersList
        
        Private customFieldListField() As CustomFieldRef
        
        Private internalIdField As String
        
        Private externalIdField As String
        
        '''<remarks/>
        Public Property implementation() As RecordRef
            Get
                Return Me.implementationField
            End Get
            Set
                Me.implementationField = value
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
        Public Property useType() As PromotionCodeUseType
            Get
                Return Me.useTypeField
            End Get
            Set
                Me.useTypeField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property useTypeSpecified() As Boolean
            Get
                Return Me.useTypeFieldSpecified
            End Get
            Set
                Me.useTypeFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property displayLineDiscounts() As Boolean
            Get
                Return Me.displayLineDiscountsField
            End Get
            Set
                Me.displayLineDiscountsField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property displayLineDiscountsSpecified() As Boolean
            Get
                Return Me.displayLineDiscountsFieldSpecified
            End Get
            Set
                Me.displayLineDiscountsFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property code() As String
            Get
                Return Me.codeField
            End Get
            Set
                Me.codeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property codePattern() As String
            Get
                Return Me.codePatternField
            End Get
            Set
                Me.codePatternField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property numberToGenerate() As Long
            Get
                Return Me.numberToGenerateField
            End Get
            Set
                Me.numberToGenerateField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property numberToGenerateSpecified() As Boolean
            Get
                Return Me.numberToGenerateFieldSpecified
            End Get
            Set
                Me.numberToGenerateFieldSpecified = value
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
        <System.Xml.Serialization.XmlArrayItemAttribute("recordRef", [Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com", IsNullable:=false)>  _
        Public Property locationList() As RecordRef()
            Get
                ' Returns the stored array itself, so changing an element of it changes what this
                ' record serializes.
                Return Me.locationListField
            End Get
            Set
                ' Stores the caller's array without copying, so the caller's later edits to it
                ' also apply here.
                Me.locationListField = value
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
        Public Property discount() As RecordRef
            Get
                Return Me.discountField
            End Get
            Set
                Me.discountField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property rate() As String
            Get
                ' Returns the stored text unchanged. With Option Strict Off, callers may assign a
                ' number, which is stored in its text form, so rate = 15 stores "15".
                Return Me.rateField
            End Get
            Set
                Me.rateField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property discountType() As Boolean
            Get
                Return Me.discountTypeField
            End Get
            Set
                Me.discountTypeField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property discountTypeSpecified() As Boolean
            Get
                Return Me.discountTypeFieldSpecified
            End Get
            Set
                Me.discountTypeFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property applyDiscountTo() As PromotionCodeApplyDiscountTo
            Get
                Return Me.applyDiscountToField
            End Get
            Set
                Me.applyDiscountToField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property applyDiscountToSpecified() As Boolean
            Get
                Return Me.applyDiscountToFieldSpecified
            End Get
            Set
                Me.applyDiscountToFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property freeShipMethod() As RecordRef
            Get
                Return Me.freeShipMethodField
            End Get
            Set
                Me.freeShipMethodField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property minimumOrderAmount() As Double
            Get
                Return Me.minimumOrderAmountField
            End Get
            Set
                Me.minimumOrderAmountField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property minimumOrderAmountSpecified() As Boolean
            Get
                Return Me.minimumOrderAmountFieldSpecified
            End Get
            Set
                Me.minimumOrderAmountFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property startDate() As Date
            Get
                Return Me.startDateField
            End Get
            Set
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
                Me.startDateFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property endDate() As Date
            Get
                Return Me.endDateField
            End Get
            Set
                ' Assigning endDate leaves endDateSpecified as it was; on a fresh object the flag
                ' is still False and the date is not written.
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
                Me.endDateFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property isPublic() As Boolean
            Get
                Return Me.isPublicField
            End Get
            Set
                Me.isPublicField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property isPublicSpecified() As Boolean
            Get
                Return Me.isPublicFieldSpecified
            End Get
            Set
                Me.isPublicFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property currencyList() As PromotionCodeCurrencyList
            Get
                Return Me.currencyListField
            End Get
            Set
                ' Stores the list object itself, so entries added to it after this assignment
                ' still appear in the output.
                Me.currencyListField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property excludeItems() As Boolean
            Get
                Return Me.excludeItemsField
            End Get
            Set
                Me.excludeItemsField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property excludeItemsSpecified() As Boolean
            Get
                Return Me.excludeItemsFieldSpecified
            End Get
            Set
                Me.excludeItemsFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property name() As String
            Get
                Return Me.nameField
            End Get
            Set
                ' name has no link in code to code or description, so each of the three strings is
                ' stored and written on its own.
                Me.nameField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property itemsList() As PromotionCodeItemsList
            Get
                Return Me.itemsListField
            End Get
            Set
                Me.itemsListField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property partnersList() As PromotionCodePartnersList
            Get
                Return Me.partnersListField
            End Get
            Set
                Me.partnersListField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlArrayItemAttribute("customField", [Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com", IsNullable:=false)>  _
        Public Property customFieldList() As CustomFieldRef()
            Get
                ' Uses the same customField item layout, under the core platform namespace, as the
                ' other records' custom field lists.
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
                ' Assigning Nothing removes the externalId attribute from the next output.
                Me.externalIdField = value
            End Set
        End Property
    End Class
End Namespace
