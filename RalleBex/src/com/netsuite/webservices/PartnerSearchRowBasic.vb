' Holds one partner search result row as a set of column arrays that XmlSerializer reads from and
' writes to XML under the common platform namespace given on the type. Each private field backs
' exactly one public property whose getter and setter pass the array reference straight through,
' so a field, its property and that property's XML attribute must change together. Every property
' except customFieldList turns its array entries into repeated sibling elements named by its
' XmlElementAttribute, while customFieldList writes one wrapper holding customField items in the
' core namespace. No member reads or changes another, so there is no shared state and no required
' call order, and any column may be left Nothing. Because the class inherits SearchRowBasic, a row
' can be used wherever that base type is expected, and Option Strict Off lets callers assign
' late-bound values whose wrong type shows up only as a run-time cast failure.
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
    ''' Serializable lets formatter-based serialization copy the private array fields.
    ''' DebuggerStepThrough makes the debugger step over these accessors. DesignerCategory code
    ''' keeps designers from treating the class as a component surface. XmlType sets the namespace
    ''' under which the serializer qualifies this type. Changing that namespace string changes the
    ''' XML this class writes and accepts, so documents that use the current namespace would stop
    ''' matching.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Public Class PartnerSearchRowBasic
        Inherits SearchRowBasic
        
        ''' <summary>
        ''' Like every field below, this starts as Nothing and is only ever replaced wholesale by
        ''' its property setter. When it is still Nothing at write time, the serializer emits no
        ''' address element at all.
        ''' </summary>
        Private addressField() As SearchColumnStringField
        
        ''' <summary>
        ''' address1, address2 and address3 are three unrelated arrays. Nothing here requires them
        ''' to have the same length as each other or as address, or to line up with it by index.
        ''' </summary>
        Private address1Field() As SearchColumnStringField
        
        Private address2Field() As SearchColumnStringField
        
        Private address3Field() As SearchColumnStringField
        
        Private addresseeField() As SearchColumnStringField
        
        ''' <summary>
        ''' Uses the string column type, while internalId further down uses the select column type,
        ''' so an array assigned to one cannot be assigned to the other.
        ''' </summary>
        Private addressInternalIdField() As SearchColumnStringField
        
        Private addressLabelField() As SearchColumnStringField
        
        Private addressPhoneField() As SearchColumnStringField
        
        Private altEmailField() As SearchColumnStringField
        
        Private altNameField() As SearchColumnStringField
        
        Private altPhoneField() As SearchColumnStringField
        
        ''' <summary>
        ''' This is the first field of the boolean column type. The boolean columns are assignTasks,
        ''' eligibleForCommission, giveAccess, hasDuplicates, isDefaultBilling, isDefaultShipping,
        ''' isInactive, isPerson and subscriptionStatus, so only those arrays are interchangeable by
        ''' type.
        ''' </summary>
        Private assignTasksField() As SearchColumnBooleanField
        
        Private attentionField() As SearchColumnStringField
        
        ''' <summary>
        ''' Starts the bill-prefixed group, which mirrors the ship-prefixed group further down and
        ''' the unprefixed address fields above. Each field is stored on its own, so setting one
        ''' never fills or clears another.
        ''' </summary>
        Private billAddressField() As SearchColumnStringField
        
        Private billAddress1Field() As SearchColumnStringField
        
        Private billAddress2Field() As SearchColumnStringField
        
        Private billAddress3Field() As SearchColumnStringField
        
        Private billAddresseeField() As SearchColumnStringField
        
        Private billAttentionField() As SearchColumnStringField
        
        Private billCityField() As SearchColumnStringField
        
        ''' <summary>
        ''' The country columns use the enum-select type while the matching code columns use the
        ''' string type. The same split holds for billCountry versus billCountryCode, country versus
        ''' countryCode, and shipCountry versus shipCountryCode.
        ''' </summary>
        Private billCountryField() As SearchColumnEnumSelectField
        
        Private billCountryCodeField() As SearchColumnStringField
        
        Private billPhoneField() As SearchColumnStringField
        
        Private billStateField() As SearchColumnStringField
        
        ''' <summary>
        ''' The postal-code XML names differ across the groups: billZipCode, shipZip and zipCode.
        ''' Each attribute string must stay exactly as written, because element names are matched
        ''' literally and case-sensitively.
        ''' </summary>
        Private billZipCodeField() As SearchColumnStringField
        
        Private categoryField() As SearchColumnStringField
        
        Private cityField() As SearchColumnStringField
        
        ''' <summary>
        ''' Backs the property declared as [class]. The field name itself needs no escaping, because
        ''' classField is not a keyword.
        ''' </summary>
        Private classField() As SearchColumnSelectField
        
        Private commentsField() As SearchColumnStringField
        
        Private companyNameField() As SearchColumnStringField
        
        Private countryField() As SearchColumnEnumSelectField
        
        Private countryCodeField() As SearchColumnStringField
        
        ''' <summary>
        ''' dateCreated, lastModifiedDate and subscriptionDate are the only three fields of the date
        ''' column type.
        ''' </summary>
        Private dateCreatedField() As SearchColumnDateField
        
        Private defaultTaxRegField() As SearchColumnStringField
        
        Private departmentField() As SearchColumnSelectField
        
        Private eligibleForCommissionField() As SearchColumnBooleanField
        
        Private emailField() As SearchColumnStringField
        
        Private emailPreferenceField() As SearchColumnEnumSelectField
        
        Private entityIdField() As SearchColumnStringField
        
        ''' <summary>
        ''' This is the only field of the long column type. entityId next to it is a string column,
        ''' so the two cannot share an array.
        ''' </summary>
        Private entityNumberField() As SearchColumnLongField
        
        ''' <summary>
        ''' The select column type is used by class, department, externalId, image, internalId,
        ''' location, parent, subscription and subsidiary, and by no other field here.
        ''' </summary>
        Private externalIdField() As SearchColumnSelectField
        
        Private faxField() As SearchColumnStringField
        
        Private firstNameField() As SearchColumnStringField
        
        Private giveAccessField() As SearchColumnBooleanField
        
        Private globalSubscriptionStatusField() As SearchColumnEnumSelectField
        
        Private hasDuplicatesField() As SearchColumnBooleanField
        
        Private homePhoneField() As SearchColumnStringField
        
        Private imageField() As SearchColumnSelectField
        
        Private internalIdField() As SearchColumnSelectField
        
        Private isDefaultBillingField() As SearchColumnBooleanField
        
        Private isDefaultShippingField() As SearchColumnBooleanField
        
        Private isInactiveField() As SearchColumnBooleanField
        
        Private isPersonField() As SearchColumnBooleanField
        
        ''' <summary>
        ''' The enum-select columns are billCountry, country, emailPreference,
        ''' globalSubscriptionStatus, language, level, permission and shipCountry.
        ''' </summary>
        Private languageField() As SearchColumnEnumSelectField
        
        Private lastModifiedDateField() As SearchColumnDateField
        
        Private lastNameField() As SearchColumnStringField
        
        Private levelField() As SearchColumnEnumSelectField
        
        Private locationField() As SearchColumnSelectField
        
        Private middleNameField() As SearchColumnStringField
        
        Private mobilePhoneField() As SearchColumnStringField
        
        Private parentField() As SearchColumnSelectField
        
        Private partnerCodeField() As SearchColumnStringField
        
        Private permissionField() As SearchColumnEnumSelectField
        
        Private phoneField() As SearchColumnStringField
        
        Private phoneticNameField() As SearchColumnStringField
        
        Private promoCodeField() As SearchColumnStringField
        
        Private salutationField() As SearchColumnStringField
        
        ''' <summary>
        ''' Starts the ship-prefixed group. Its members line up name for name with the bill-prefixed
        ''' group, except that shipZip pairs with billZipCode.
        ''' </summary>
        Private shipAddressField() As SearchColumnStringField
        
        Private shipAddress1Field() As SearchColumnStringField
        
        Private shipAddress2Field() As SearchColumnStringField
        
        Private shipAddress3Field() As SearchColumnStringField
        
        Private shipAddresseeField() As SearchColumnStringField
        
        Private shipAttentionField() As SearchColumnStringField
        
        Private shipCityField() As SearchColumnStringField
        
        Private shipCountryField() As SearchColumnEnumSelectField
        
        Private shipCountryCodeField() As SearchColumnStringField
        
        Private shipPhoneField() As SearchColumnStringField
        
        Private shipStateField() As SearchColumnStringField
        
        Private shipZipField() As SearchColumnStringField
        
        Private stateField() As SearchColumnStringField
        
        Private subscriptionField() As SearchColumnSelectField
        
        Private subscriptionDateField() As SearchColumnDateField
        
        Private subscriptionStatusField() As SearchColumnBooleanField
        
        Private subsidiaryField() As SearchColumnSelectField
        
        Private titleField() As SearchColumnStringField
        
        Private urlField() As SearchColumnStringField
        
        Private zipCodeField() As SearchColumnStringField
        
        ''' <summary>
        ''' This is the only field typed as an array of SearchColumnCustomField. It is also the only
        ''' one serialized inside a wrapper element rather than as bare repeated elements.
        ''' </summary>
        Private customFieldListField() As SearchColumnCustomField
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("address")>  _
        Public Property address() As SearchColumnStringField()
            Get
                ' Hands back the stored array itself, not a copy, so editing an element through
                ' the result edits this row. The serializer calls this getter when writing, and
                ' both Nothing and a zero-length array produce no address element, so a round trip
                ' cannot tell those two apart.
                Return Me.addressField
            End Get
            Set
                ' Keeps the caller's array by reference with no validation, and Nothing is
                ' accepted. Any later edits the caller makes to that same array are seen by this
                ' row.
                Me.addressField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("address1")>  _
        Public Property address1() As SearchColumnStringField()
            Get
                ' Example: an array holding two entries serializes as two sibling address1
                ' elements in array order. There is no enclosing wrapper, because
                ' XmlElementAttribute on an array property flattens it.
                Return Me.address1Field
            End Get
            Set
                ' Deserialization puts the collected array into the row through this setter, so
                ' any check added here also runs while reading XML. Without a setter the
                ' serializer would have no way to store the array it builds for this column.
                Me.address1Field = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("address2")>  _
        Public Property address2() As SearchColumnStringField()
            Get
                ' The XML name comes from the attribute, not from the property name. Renaming
                ' address2 in code keeps the wire format, as long as the attribute string stays
                ' address2.
                Return Me.address2Field
            End Get
            Set
                Me.address2Field = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("address3")>  _
        Public Property address3() As SearchColumnStringField()
            Get
                ' Returns Nothing until something assigns the column, so callers must test for
                ' Nothing before reading Length or indexing. Otherwise they get a
                ' NullReferenceException for any column the response did not include.
                Return Me.address3Field
            End Get
            Set
                ' An array cannot grow in place. To add an entry, build a larger array, copy the
                ' old entries into it, and assign the new array here.
                Me.address3Field = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("addressee")>  _
        Public Property addressee() As SearchColumnStringField()
            Get
                Return Me.addresseeField
            End Get
            Set
                Me.addresseeField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("addressInternalId")>  _
        Public Property addressInternalId() As SearchColumnStringField()
            Get
                ' The serializer writes elements following member declaration order. Moving this
                ' property among its neighbours therefore changes where addressInternalId appears
                ' in the output.
                Return Me.addressInternalIdField
            End Get
            Set
                ' Example: if this column holds three entries and a caller assigns a one-entry
                ' array, the other two entries are gone from the row. The setter replaces the
                ' column and never merges.
                Me.addressInternalIdField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("addressLabel")>  _
        Public Property addressLabel() As SearchColumnStringField()
            Get
                Return Me.addressLabelField
            End Get
            Set
                Me.addressLabelField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("addressPhone")>  _
        Public Property addressPhone() As SearchColumnStringField()
            Get
                Return Me.addressPhoneField
            End Get
            Set
                Me.addressPhoneField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("altEmail")>  _
        Public Property altEmail() As SearchColumnStringField()
            Get
                Return Me.altEmailField
            End Get
            Set
                Me.altEmailField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("altName")>  _
        Public Property altName() As SearchColumnStringField()
            Get
                Return Me.altNameField
            End Get
            Set
                Me.altNameField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("altPhone")>  _
        Public Property altPhone() As SearchColumnStringField()
            Get
                Return Me.altPhoneField
            End Get
            Set
                Me.altPhoneField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("assignTasks")>  _
        Public Property assignTasks() As SearchColumnBooleanField()
            Get
                ' Typed as a boolean column array, so assigning a string column array here fails.
                ' It fails at compile time when the static type is known, or at run time as a cast
                ' error when an Object is assigned under Option Strict Off.
                Return Me.assignTasksField
            End Get
            Set
                Me.assignTasksField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("attention")>  _
        Public Property attention() As SearchColumnStringField()
            Get
                Return Me.attentionField
            End Get
            Set
                Me.attentionField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("billAddress")>  _
        Public Property billAddress() As SearchColumnStringField()
            Get
                ' The bill-prefixed properties are independent of the unprefixed address and city
                ' properties. The class never derives one from another, so callers must read the
                ' group they want.
                Return Me.billAddressField
            End Get
            Set
                Me.billAddressField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("billAddress1")>  _
        Public Property billAddress1() As SearchColumnStringField()
            Get
                Return Me.billAddress1Field
            End Get
            Set
                Me.billAddress1Field = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("billAddress2")>  _
        Public Property billAddress2() As SearchColumnStringField()
            Get
                Return Me.billAddress2Field
            End Get
            Set
                Me.billAddress2Field = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("billAddress3")>  _
        Public Property billAddress3() As SearchColumnStringField()
            Get
                Return Me.billAddress3Field
            End Get
            Set
                Me.billAddress3Field = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("billAddressee")>  _
        Public Property billAddressee() As SearchColumnStringField()
            Get
                Return Me.billAddresseeField
            End Get
            Set
                ' If the same array instance is assigned to two properties, such as billAddressee
                ' and shipAddressee, edits made through either property show up in both.
                Me.billAddresseeField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("billAttention")>  _
        Public Property billAttention() As SearchColumnStringField()
            Get
                Return Me.billAttentionField
            End Get
            Set
                Me.billAttentionField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("billCity")>  _
        Public Property billCity() As SearchColumnStringField()
            Get
                Return Me.billCityField
            End Get
            Set
                Me.billCityField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("billCountry")>  _
        Public Property billCountry() As SearchColumnEnumSelectField()
            Get
                ' billCountry and billCountryCode are separate columns of different types. Setting
                ' one leaves the other Nothing unless the caller sets it too.
                Return Me.billCountryField
            End Get
            Set
                Me.billCountryField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("billCountryCode")>  _
        Public Property billCountryCode() As SearchColumnStringField()
            Get
                Return Me.billCountryCodeField
            End Get
            Set
                Me.billCountryCodeField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("billPhone")>  _
        Public Property billPhone() As SearchColumnStringField()
            Get
                Return Me.billPhoneField
            End Get
            Set
                Me.billPhoneField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("billState")>  _
        Public Property billState() As SearchColumnStringField()
            Get
                Return Me.billStateField
            End Get
            Set
                Me.billStateField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("billZipCode")>  _
        Public Property billZipCode() As SearchColumnStringField()
            Get
                ' The element name billZipCode differs from shipZip and zipCode. Because matching
                ' is exact, an incoming element spelled any other way is not stored here.
                Return Me.billZipCodeField
            End Get
            Set
                Me.billZipCodeField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("category")>  _
        Public Property category() As SearchColumnStringField()
            Get
                Return Me.categoryField
            End Get
            Set
                Me.categoryField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("city")>  _
        Public Property city() As SearchColumnStringField()
            Get
                Return Me.cityField
            End Get
            Set
                Me.cityField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("class")>  _
        Public Property [class]() As SearchColumnSelectField()
            Get
                ' Square brackets let the Class keyword name this property. The attribute keeps
                ' the XML element name as class.
                Return Me.classField
            End Get
            Set
                Me.classField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("comments")>  _
        Public Property comments() As SearchColumnStringField()
            Get
                Return Me.commentsField
            End Get
            Set
                Me.commentsField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("companyName")>  _
        Public Property companyName() As SearchColumnStringField()
            Get
                Return Me.companyNameField
            End Get
            Set
                Me.companyNameField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("country")>  _
        Public Property country() As SearchColumnEnumSelectField()
            Get
                Return Me.countryField
            End Get
            Set
                Me.countryField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("countryCode")>  _
        Public Property countryCode() As SearchColumnStringField()
            Get
                Return Me.countryCodeField
            End Get
            Set
                Me.countryCodeField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("dateCreated")>  _
        Public Property dateCreated() As SearchColumnDateField()
            Get
                ' This is a date column array. No ordering among its entries is imposed here, and
                ' an empty array still writes nothing.
                Return Me.dateCreatedField
            End Get
            Set
                Me.dateCreatedField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("defaultTaxReg")>  _
        Public Property defaultTaxReg() As SearchColumnStringField()
            Get
                Return Me.defaultTaxRegField
            End Get
            Set
                Me.defaultTaxRegField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("department")>  _
        Public Property department() As SearchColumnSelectField()
            Get
                Return Me.departmentField
            End Get
            Set
                Me.departmentField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("eligibleForCommission")>  _
        Public Property eligibleForCommission() As SearchColumnBooleanField()
            Get
                Return Me.eligibleForCommissionField
            End Get
            Set
                Me.eligibleForCommissionField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("email")>  _
        Public Property email() As SearchColumnStringField()
            Get
                Return Me.emailField
            End Get
            Set
                Me.emailField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("emailPreference")>  _
        Public Property emailPreference() As SearchColumnEnumSelectField()
            Get
                Return Me.emailPreferenceField
            End Get
            Set
                Me.emailPreferenceField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("entityId")>  _
        Public Property entityId() As SearchColumnStringField()
            Get
                ' entityId is a string column and entityNumber below is a long column. They are
                ' stored separately, and nothing keeps them in step.
                Return Me.entityIdField
            End Get
            Set
                Me.entityIdField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("entityNumber")>  _
        Public Property entityNumber() As SearchColumnLongField()
            Get
                ' This is the only property of the long column type, so its array type differs
                ' from every other column in the row.
                Return Me.entityNumberField
            End Get
            Set
                Me.entityNumberField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("externalId")>  _
        Public Property externalId() As SearchColumnSelectField()
            Get
                ' externalId uses the select column type, the same as internalId, not the string
                ' type used by entityId.
                Return Me.externalIdField
            End Get
            Set
                Me.externalIdField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("fax")>  _
        Public Property fax() As SearchColumnStringField()
            Get
                Return Me.faxField
            End Get
            Set
                Me.faxField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("firstName")>  _
        Public Property firstName() As SearchColumnStringField()
            Get
                Return Me.firstNameField
            End Get
            Set
                Me.firstNameField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("giveAccess")>  _
        Public Property giveAccess() As SearchColumnBooleanField()
            Get
                Return Me.giveAccessField
            End Get
            Set
                Me.giveAccessField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("globalSubscriptionStatus")>  _
        Public Property globalSubscriptionStatus() As SearchColumnEnumSelectField()
            Get
                Return Me.globalSubscriptionStatusField
            End Get
            Set
                Me.globalSubscriptionStatusField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("hasDuplicates")>  _
        Public Property hasDuplicates() As SearchColumnBooleanField()
            Get
                Return Me.hasDuplicatesField
            End Get
            Set
                Me.hasDuplicatesField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("homePhone")>  _
        Public Property homePhone() As SearchColumnStringField()
            Get
                Return Me.homePhoneField
            End Get
            Set
                Me.homePhoneField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("image")>  _
        Public Property image() As SearchColumnSelectField()
            Get
                Return Me.imageField
            End Get
            Set
                Me.imageField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("internalId")>  _
        Public Property internalId() As SearchColumnSelectField()
            Get
                ' A select column array, unrelated to addressInternalId above, which is a string
                ' column kept in its own field.
                Return Me.internalIdField
            End Get
            Set
                Me.internalIdField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("isDefaultBilling")>  _
        Public Property isDefaultBilling() As SearchColumnBooleanField()
            Get
                Return Me.isDefaultBillingField
            End Get
            Set
                Me.isDefaultBillingField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("isDefaultShipping")>  _
        Public Property isDefaultShipping() As SearchColumnBooleanField()
            Get
                Return Me.isDefaultShippingField
            End Get
            Set
                Me.isDefaultShippingField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("isInactive")>  _
        Public Property isInactive() As SearchColumnBooleanField()
            Get
                Return Me.isInactiveField
            End Get
            Set
                Me.isInactiveField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("isPerson")>  _
        Public Property isPerson() As SearchColumnBooleanField()
            Get
                ' isPerson is stored like every other boolean column. The class does not use it to
                ' decide which name or company properties are filled.
                Return Me.isPersonField
            End Get
            Set
                Me.isPersonField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("language")>  _
        Public Property language() As SearchColumnEnumSelectField()
            Get
                Return Me.languageField
            End Get
            Set
                Me.languageField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("lastModifiedDate")>  _
        Public Property lastModifiedDate() As SearchColumnDateField()
            Get
                Return Me.lastModifiedDateField
            End Get
            Set
                Me.lastModifiedDateField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("lastName")>  _
        Public Property lastName() As SearchColumnStringField()
            Get
                Return Me.lastNameField
            End Get
            Set
                Me.lastNameField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("level")>  _
        Public Property level() As SearchColumnEnumSelectField()
            Get
                Return Me.levelField
            End Get
            Set
                Me.levelField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("location")>  _
        Public Property location() As SearchColumnSelectField()
            Get
                Return Me.locationField
            End Get
            Set
                Me.locationField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("middleName")>  _
        Public Property middleName() As SearchColumnStringField()
            Get
                Return Me.middleNameField
            End Get
            Set
                Me.middleNameField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("mobilePhone")>  _
        Public Property mobilePhone() As SearchColumnStringField()
            Get
                Return Me.mobilePhoneField
            End Get
            Set
                Me.mobilePhoneField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("parent")>  _
        Public Property parent() As SearchColumnSelectField()
            Get
                ' parent is an ordinary name in VB and needs no escaping, unlike class. Its XML
                ' name is parent.
                Return Me.parentField
            End Get
            Set
                Me.parentField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("partnerCode")>  _
        Public Property partnerCode() As SearchColumnStringField()
            Get
                Return Me.partnerCodeField
            End Get
            Set
                Me.partnerCodeField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("permission")>  _
        Public Property permission() As SearchColumnEnumSelectField()
            Get
                Return Me.permissionField
            End Get
            Set
                Me.permissionField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("phone")>  _
        Public Property phone() As SearchColumnStringField()
            Get
                Return Me.phoneField
            End Get
            Set
                Me.phoneField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("phoneticName")>  _
        Public Property phoneticName() As SearchColumnStringField()
            Get
                Return Me.phoneticNameField
            End Get
            Set
                Me.phoneticNameField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("promoCode")>  _
        Public Property promoCode() As SearchColumnStringField()
            Get
                Return Me.promoCodeField
            End Get
            Set
                Me.promoCodeField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("salutation")>  _
        Public Property salutation() As SearchColumnStringField()
            Get
                Return Me.salutationField
            End Get
            Set
                Me.salutationField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("shipAddress")>  _
        Public Property shipAddress() As SearchColumnStringField()
            Get
                ' The ship-prefixed properties mirror the bill-prefixed ones above. A value set in
                ' one group never appears in the other.
                Return Me.shipAddressField
            End Get
            Set
                Me.shipAddressField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("shipAddress1")>  _
        Public Property shipAddress1() As SearchColumnStringField()
            Get
                Return Me.shipAddress1Field
            End Get
            Set
                Me.shipAddress1Field = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("shipAddress2")>  _
        Public Property shipAddress2() As SearchColumnStringField()
            Get
                Return Me.shipAddress2Field
            End Get
            Set
                Me.shipAddress2Field = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("shipAddress3")>  _
        Public Property shipAddress3() As SearchColumnStringField()
            Get
                Return Me.shipAddress3Field
            End Get
            Set
                Me.shipAddress3Field = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("shipAddressee")>  _
        Public Property shipAddressee() As SearchColumnStringField()
            Get
                Return Me.shipAddresseeField
            End Get
            Set
                Me.shipAddresseeField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("shipAttention")>  _
        Public Property shipAttention() As SearchColumnStringField()
            Get
                Return Me.shipAttentionField
            End Get
            Set
                Me.shipAttentionField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("shipCity")>  _
        Public Property shipCity() As SearchColumnStringField()
            Get
                Return Me.shipCityField
            End Get
            Set
                Me.shipCityField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("shipCountry")>  _
        Public Property shipCountry() As SearchColumnEnumSelectField()
            Get
                Return Me.shipCountryField
            End Get
            Set
                Me.shipCountryField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("shipCountryCode")>  _
        Public Property shipCountryCode() As SearchColumnStringField()
            Get
                Return Me.shipCountryCodeField
            End Get
            Set
                Me.shipCountryCodeField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("shipPhone")>  _
        Public Property shipPhone() As SearchColumnStringField()
            Get
                Return Me.shipPhoneField
            End Get
            Set
                Me.shipPhoneField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("shipState")>  _
        Public Property shipState() As SearchColumnStringField()
            Get
                Return Me.shipStateField
            End Get
            Set
                Me.shipStateField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("shipZip")>  _
        Public Property shipZip() As SearchColumnStringField()
            Get
                ' The element name shipZip is shorter than billZipCode and zipCode. Each of the
                ' three columns is filled only from its own element.
                Return Me.shipZipField
            End Get
            Set
                Me.shipZipField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("state")>  _
        Public Property state() As SearchColumnStringField()
            Get
                ' state is separate from billState and shipState, and each is filled only from the
                ' element with its own name.
                Return Me.stateField
            End Get
            Set
                Me.stateField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("subscription")>  _
        Public Property subscription() As SearchColumnSelectField()
            Get
                Return Me.subscriptionField
            End Get
            Set
                ' subscription, subscriptionDate and subscriptionStatus sit side by side but use
                ' the select, date and boolean column types. Each therefore needs its own array
                ' type.
                Me.subscriptionField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("subscriptionDate")>  _
        Public Property subscriptionDate() As SearchColumnDateField()
            Get
                Return Me.subscriptionDateField
            End Get
            Set
                Me.subscriptionDateField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("subscriptionStatus")>  _
        Public Property subscriptionStatus() As SearchColumnBooleanField()
            Get
                Return Me.subscriptionStatusField
            End Get
            Set
                Me.subscriptionStatusField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("subsidiary")>  _
        Public Property subsidiary() As SearchColumnSelectField()
            Get
                Return Me.subsidiaryField
            End Get
            Set
                Me.subsidiaryField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("title")>  _
        Public Property title() As SearchColumnStringField()
            Get
                Return Me.titleField
            End Get
            Set
                Me.titleField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("url")>  _
        Public Property url() As SearchColumnStringField()
            Get
                Return Me.urlField
            End Get
            Set
                Me.urlField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("zipCode")>  _
        Public Property zipCode() As SearchColumnStringField()
            Get
                ' This is the last bare repeated-element column. Any new public read-write
                ' property added after it would also be serialized, named after the property,
                ' unless it is marked XmlIgnore.
                Return Me.zipCodeField
            End Get
            Set
                Me.zipCodeField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlArrayItemAttribute("customField", [Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com", IsNullable:=false)>  _
        Public Property customFieldList() As SearchColumnCustomField()
            Get
                ' The wrapper takes its name, customFieldList, from the property, and each entry
                ' is a customField element in the core namespace. Example: Nothing omits the
                ' wrapper, an empty array writes an empty wrapper, and an array of three with one
                ' Nothing entry writes a wrapper holding two customField elements, because
                ' IsNullable is false.
                Return Me.customFieldListField
            End Get
            Set
                ' Stores the array by reference like the other setters. Deserialization fills it
                ' from the customField items it finds inside the wrapper.
                Me.customFieldListField = value
            End Set
        End Property
    End Class
    
End Namespace
