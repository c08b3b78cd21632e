' Defines the objects that XmlSerializer reads search result rows into and writes them out from,
' for a SOAP search API whose XML namespaces are set on each type. There are two kinds of type.
' The types named SearchRowBasic hold one record's own columns as arrays of typed search column
' values. The types named SearchRow each hold one basic row for the searched record, plus optional
' join rows that carry the columns of related records. CustomSearchRowBasic links the two kinds by
' pairing a customization reference with any SearchRowBasic, and the row classes with a
' customSearchJoin property keep an array of these pairs. Every member is a plain field behind a
' get/set property with no logic, so the serialization attributes alone decide how objects map to
' XML, and no call order between setters is needed.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace com.netsuite.webservices

   ''' <summary>
   ''' Carries the basic columns of one entity row. Each column is an array so the XML can repeat
   ''' its element, and XmlElementAttribute flattens the array: with two items in address, the
   ''' serializer writes two sibling address elements with no wrapper around them. Inheriting
   ''' SearchRowBasic lets an instance sit in any member typed as that base, as
   ''' CampaignSearchRow.campaignRecipientJoin and CustomSearchRowBasic.searchRowBasic do. The
   ''' XmlType namespace string must match the one the service uses for this type, or its elements
   ''' will not be recognised.
   ''' </summary>
   <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
    System.SerializableAttribute(),  _
    System.Diagnostics.DebuggerStepThroughAttribute(),  _
    System.ComponentModel.DesignerCategoryAttribute("code"),  _
    System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
   Public Class EntitySearchRowBasic
      Inherits SearchRowBasic
      
      ''' <summary>
      ''' Backing arrays start as Nothing and nothing in this class creates them, so a row built in
      ''' code writes no column elements until its properties are set. Code reading a row must test
      ''' each array for Nothing before indexing it.
      ''' </summary>
      Private addressField() As SearchColumnStringField
      
      Private address1Field() As SearchColumnStringField
      
      Private address2Field() As SearchColumnStringField
      
      Private address3Field() As SearchColumnStringField
      
      Private addresseeField() As SearchColumnStringField
      
      Private addressInternalIdField() As SearchColumnStringField
      
      Private addressLabelField() As SearchColumnStringField
      
      Private addressPhoneField() As SearchColumnStringField
      
      Private altEmailField() As SearchColumnStringField
      
      Private altNameField() As SearchColumnStringField
      
      Private altPhoneField() As SearchColumnStringField
      
      Private attentionField() As SearchColumnStringField
      
      Private billAddress1Field() As SearchColumnStringField
      
      Private billAddress2Field() As SearchColumnStringField
      
      Private billAddress3Field() As SearchColumnStringField
      
      Private billAddresseeField() As SearchColumnStringField
      
      Private billAttentionField() As SearchColumnStringField
      
      Private billCityField() As SearchColumnStringField
      
      ''' <summary>
      ''' billCountry holds enum-select column values, while billCountryCode next to it is a plain
      ''' string column. They are separate elements, so a response may fill either one, both or
      ''' neither.
      ''' </summary>
      Private billCountryField() As SearchColumnEnumSelectField
      
      Private billCountryCodeField() As SearchColumnStringField
      
      Private billPhoneField() As SearchColumnStringField
      
      Private billStateField() As SearchColumnStringField
      
      Private billZipCodeField() As SearchColumnStringField
      
      Private cityField() As SearchColumnStringField
      
      Private commentsField() As SearchColumnStringField
      
      Private countryField() As SearchColumnEnumSelectField
      
      Private countryCodeField() As SearchColumnStringField
      
      ''' <summary>
      ''' dateCreated is typed as a date column, as are lastModifiedDate and subscriptionDate
      ''' further down, so code reading these must not handle them as string columns.
      ''' </summary>
      Private dateCreatedField() As SearchColumnDateField
      
      Private defaultTaxRegField() As SearchColumnStringField
      
      Private emailField() As SearchColumnStringField
      
      Private entityIdField() As SearchColumnStringField
      
      ''' <summary>
      ''' entityNumber is the only long-typed column in this class, so any conversion of its values
      ''' to text or Integer is left to the reader.
      ''' </summary>
      Private entityNumberField() As SearchColumnLongField
      
      ''' <summary>
      ''' externalId, image, internalId, subscription and subsidiary are select columns, not string
      ''' columns. Changing their declared type would change how the serializer reads those
      ''' elements.
      ''' </summary>
      Private externalIdField() As SearchColumnSelectField
      
      Private faxField() As SearchColumnStringField
      
      Private globalSubscriptionStatusField() As SearchColumnEnumSelectField
      
      Private imageField() As SearchColumnSelectField
      
      Private internalIdField() As SearchColumnSelectField
      
      ''' <summary>
      ''' isDefaultBilling, isDefaultShipping, isInactive and subscriptionStatus are boolean
      ''' columns. Like every column here they are arrays, so an empty or Nothing array means no
      ''' value was carried, not that the value was false.
      ''' </summary>
      Private isDefaultBillingField() As SearchColumnBooleanField
      
      Private isDefaultShippingField() As SearchColumnBooleanField
      
      Private isInactiveField() As SearchColumnBooleanField
      
      Private languageField() As SearchColumnEnumSelectField
      
      Private lastModifiedDateField() As SearchColumnDateField
      
      Private levelField() As SearchColumnEnumSelectField
      
      Private permissionField() As SearchColumnEnumSelectField
      
      Private phoneField() As SearchColumnStringField
      
      Private phoneticNameField() As SearchColumnStringField
      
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
      
      Private typeField() As SearchColumnEnumSelectField
      
      Private zipCodeField() As SearchColumnStringField
      
      ''' <summary>
      ''' customFieldList is the one column list in this class that is not flattened; its property
      ''' attribute nests the items under a wrapper element.
      ''' </summary>
      Private customFieldListField() As SearchColumnCustomField
      
      ''' <summary>
      ''' The element name comes from the attribute string, not from the property name. Renaming the
      ''' property leaves the XML unchanged, while editing the string breaks matching with
      ''' responses. When writing, a Nothing array and an empty array both produce no address
      ''' element at all.
      ''' </summary>
      <System.Xml.Serialization.XmlElementAttribute("address")>  _
      Public Property address() As SearchColumnStringField()
         Get
            ' The getter returns the stored array itself, not a copy, so writing to an element of
            ' the result changes this row. Clone the array before passing it to code that must not
            ' affect the row.
            Return Me.addressField
         End Get
         Set
            ' The setter keeps the caller's array reference without copying or checking it, so the
            ' caller and the row share one array afterwards. Nothing is accepted and clears the
            ' column.
            Me.addressField = value
         End Set
      End Property
      
      ''' <summary>
      ''' address1, address2 and address3 are three separate columns with their own element names.
      ''' The serializer does not relate them, so any subset of them may be filled.
      ''' </summary>
      <System.Xml.Serialization.XmlElementAttribute("address1")>  _
      Public Property address1() As SearchColumnStringField()
         Get
            Return Me.address1Field
         End Get
         Set
            Me.address1Field = value
         End Set
      End Property
      
      <System.Xml.Serialization.XmlElementAttribute("address2")>  _
      Public Property address2() As SearchColumnStringField()
         Get
            Return Me.address2Field
         End Get
         Set
            Me.address2Field = value
         End Set
      End Property
      
      <System.Xml.Serialization.XmlElementAttribute("address3")>  _
      Public Property address3() As SearchColumnStringField()
         Get
            Return Me.address3Field
         End Get
         Set
            Me.address3Field = value
         End Set
      End Property
      
      <System.Xml.Serialization.XmlElementAttribute("addressee")>  _
      Public Property addressee() As SearchColumnStringField()
         Get
            Return Me.addresseeField
         End Get
         Set
            Me.addresseeField = value
         End Set
      End Property
      
      ''' <summary>
      ''' addressInternalId is a string column, unlike the select-typed internalId further down, so
      ''' values from the two cannot be handled by the same code without conversion.
      ''' </summary>
      <System.Xml.Serialization.XmlElementAttribute("addressInternalId")>  _
      Public Property addressInternalId() As SearchColumnStringField()
         Get
            Return Me.addressInternalIdField
         End Get
         Set
            Me.addressInternalIdField = value
         End Set
      End Property
      
      <System.Xml.Serialization.XmlElementAttribute("addressLabel")>  _
      Public Property addressLabel() As SearchColumnStringField()
         Get
            Return Me.addressLabelField
         End Get
         Set
            Me.addressLabelField = value
         End Set
      End Property
      
      <System.Xml.Serialization.XmlElementAttribute("addressPhone")>  _
      Public Property addressPhone() As SearchColumnStringField()
         Get
            Return Me.addressPhoneField
         End Get
         Set
            Me.addressPhoneField = value
         End Set
      End Property
      
      <System.Xml.Serialization.XmlElementAttribute("altEmail")>  _
      Public Property altEmail() As SearchColumnStringField()
         Get
            Return Me.altEmailField
         End Get
         Set
            Me.altEmailField = value
         End Set
      End Property
      
      <System.Xml.Serialization.XmlElementAttribute("altName")>  _
      Public Property altName() As SearchColumnStringField()
         Get
            Return Me.altNameField
         End Get
         Set
            Me.altNameField = value
         End Set
      End Property
      
      <System.Xml.Serialization.XmlElementAttribute("altPhone")>  _
      Public Property altPhone() As SearchColumnStringField()
         Get
            Return Me.altPhoneField
         End Get
         Set
            Me.altPhoneField = value
         End Set
      End Property
      
      <System.Xml.Serialization.XmlElementAttribute("attention")>  _
      Public Property attention() As SearchColumnStringField()
         Get
            Return Me.attentionField
         End Get
         Set
            Me.attentionField = value
         End Set
      End Property
      
      ''' <summary>
      ''' The bill-prefixed columns from here through billZipCode parallel the ship-prefixed group
      ''' further down, but they are independent elements, and setting one group never fills the
      ''' other.
      ''' </summary>
      <System.Xml.Serialization.XmlElementAttribute("billAddress1")>  _
      Public Property billAddress1() As SearchColumnStringField()
         Get
            Return Me.billAddress1Field
         End Get
         Set
            Me.billAddress1Field = value
         End Set
      End Property
      
      <System.Xml.Serialization.XmlElementAttribute("billAddress2")>  _
      Public Property billAddress2() As SearchColumnStringField()
         Get
            Return Me.billAddress2Field
         End Get
         Set
            Me.billAddress2Field = value
         End Set
      End Property
      
      <System.Xml.Serialization.XmlElementAttribute("billAddress3")>  _
      Public Property billAddress3() As SearchColumnStringField()
         Get
            Return Me.billAddress3Field
         End Get
         Set
            Me.billAddress3Field = value
         End Set
      End Property
      
      <System.Xml.Serialization.XmlElementAttribute("billAddressee")>  _
      Public Property billAddressee() As SearchColumnStringField()
         Get
            Return Me.billAddresseeField
         End Get
         Set
            Me.billAddresseeField = value
         End Set
      End Property
      
      <System.Xml.Serialization.XmlElementAttribute("billAttention")>  _
      Public Property billAttention() As SearchColumnStringField()
         Get
            Return Me.billAttentionField
         End Get
         Set
            Me.billAttentionField = value
         End Set
      End Property
      
      <System.Xml.Serialization.XmlElementAttribute("billCity")>  _
      Public Property billCity() As SearchColumnStringField()
         Get
            Return Me.billCityField
         End Get
         Set
            Me.billCityField = value
         End Set
      End Property
      
      ''' <summary>
      ''' Same enum-select type as country and shipCountry, so one helper can read all three country
      ''' columns.
      ''' </summary>
      <System.Xml.Serialization.XmlElementAttribute("billCountry")>  _
      Public Property billCountry() As SearchColumnEnumSelectField()
         Get
            Return Me.billCountryField
         End Get
         Set
            Me.billCountryField = value
         End Set
      End Property
      
      <System.Xml.Serialization.XmlElementAttribute("billCountryCode")>  _
      Public Property billCountryCode() As SearchColumnStringField()
         Get
            Return Me.billCountryCodeField
         End Get
         Set
            Me.billCountryCodeField = value
         End Set
      End Property
      
      <System.Xml.Serialization.XmlElementAttribute("billPhone")>  _
      Public Property billPhone() As SearchColumnStringField()
         Get
            Return Me.billPhoneField
         End Get
         Set
            Me.billPhoneField = value
         End Set
      End Property
      
      <System.Xml.Serialization.XmlElementAttribute("billState")>  _
      Public Property billState() As SearchColumnStringField()
         Get
            Return Me.billStateField
         End Get
         Set
            Me.billStateField = value
         End Set
      End Property
      
      ''' <summary>
      ''' billZipCode, shipZip and zipCode use three different element spellings, so code matching
      ''' on one spelling for all three would miss two of them.
      ''' </summary>
      <System.Xml.Serialization.XmlElementAttribute("billZipCode")>  _
      Public Property billZipCode() As SearchColumnStringField()
         Get
            Return Me.billZipCodeField
         End Get
         Set
            Me.billZipCodeField = value
         End Set
      End Property
      
      <System.Xml.Serialization.XmlElementAttribute("city")>  _
      Public Property city() As SearchColumnStringField()
         Get
            Return Me.cityField
         End Get
         Set
            Me.cityField = value
         End Set
      End Property
      
      <System.Xml.Serialization.XmlElementAttribute("comments")>  _
      Public Property comments() As SearchColumnStringField()
         Get
            Return Me.commentsField
         End Get
         Set
            Me.commentsField = value
         End Set
      End Property
      
      ''' <summary>
      ''' country carries the enum-select form, while countryCode just below is the string form;
      ''' both can be present in the same row.
      ''' </summary>
      <System.Xml.Serialization.XmlElementAttribute("country")>  _
      Public Property country() As SearchColumnEnumSelectField()
         Get
            Return Me.countryField
         End Get
         Set
            Me.countryField = value
         End Set
      End Property
      
      <System.Xml.Serialization.XmlElementAttribute("countryCode")>  _
      Public Property countryCode() As SearchColumnStringField()
         Get
            Return Me.countryCodeField
         End Get
         Set
            Me.countryCodeField = value
         End Set
      End Property
      
      <System.Xml.Serialization.XmlElementAttribute("dateCreated")>  _
      Public Property dateCreated() As SearchColumnDateField()
         Get
            Return Me.dateCreatedField
         End Get
         Set
            Me.dateCreatedField = value
         End Set
      End Property
      
      <System.Xml.Serialization.XmlElementAttribute("defaultTaxReg")>  _
      Public Property defaultTaxReg() As SearchColumnStringField()
         Get
            Return Me.defaultTaxRegField
         End Get
         Set
            Me.defaultTaxRegField = value
         End Set
      End Property
      
      <System.Xml.Serialization.XmlElementAttribute("email")>  _
      Public Property email() As SearchColumnStringField()
         Get
            Return Me.emailField
         End Get
         Set
            Me.emailField = value
         End Set
      End Property
      
      <System.Xml.Serialization.XmlElementAttribute("entityId")>  _
      Public Property entityId() As SearchColumnStringField()
         Get
            Return Me.entityIdField
         End Get
         Set
            Me.entityIdField = value
         End Set
      End Property
      
      ''' <summary>
      ''' The long column type means values from entityNumber are not interchangeable with the
      ''' string column entityId above.
      ''' </summary>
      <System.Xml.Serialization.XmlElementAttribute("entityNumber")>  _
      Public Property entityNumber() As SearchColumnLongField()
         Get
            Return Me.entityNumberField
         End Get
         Set
            Me.entityNumberField = value
         End Set
      End Property
      
      <System.Xml.Serialization.XmlElementAttribute("externalId")>  _
      Public Property externalId() As SearchColumnSelectField()
         Get
            Return Me.externalIdField
         End Get
         Set
            Me.externalIdField = value
         End Set
      End Property
      
      <System.Xml.Serialization.XmlElementAttribute("fax")>  _
      Public Property fax() As SearchColumnStringField()
         Get
            Return Me.faxField
         End Get
         Set
            Me.faxField = value
         End Set
      End Property
      
      ''' <summary>
      ''' globalSubscriptionStatus is an enum-select column, while subscriptionStatus further down
      ''' is boolean. They are separate elements, and this class does not keep them in step.
      ''' </summary>
      <System.Xml.Serialization.XmlElementAttribute("globalSubscriptionStatus")>  _
      Public Property globalSubscriptionStatus() As SearchColumnEnumSelectField()
         Get
            Return Me.globalSubscriptionStatusField
         End Get
         Set
            Me.globalSubscriptionStatusField = value
         End Set
      End Property
      
      <System.Xml.Serialization.XmlElementAttribute("image")>  _
      Public Property image() As SearchColumnSelectField()
         Get
            Return Me.imageField
         End Get
         Set
            Me.imageField = value
         End Set
      End Property
      
      ''' <summary>
      ''' internalId is a select column array like any other column of the row, so a row may carry
      ''' several values or none.
      ''' </summary>
      <System.Xml.Serialization.XmlElementAttribute("internalId")>  _
      Public Property internalId() As SearchColumnSelectField()
         Get
            Return Me.internalIdField
         End Get
         Set
            Me.internalIdField = value
         End Set
      End Property
      
      <System.Xml.Serialization.XmlElementAttribute("isDefaultBilling")>  _
      Public Property isDefaultBilling() As SearchColumnBooleanField()
         Get
            Return Me.isDefaultBillingField
         End Get
         Set
            Me.isDefaultBillingField = value
         End Set
      End Property
      
      <System.Xml.Serialization.XmlElementAttribute("isDefaultShipping")>  _
      Public Property isDefaultShipping() As SearchColumnBooleanField()
         Get
            Return Me.isDefaultShippingField
         End Get
         Set
            Me.isDefaultShippingField = value
         End Set
      End Property
      
      <System.Xml.Serialization.XmlElementAttribute("isInactive")>  _
      Public Property isInactive() As SearchColumnBooleanField()
         Get
            Return Me.isInactiveField
         End Get
         Set
            Me.isInactiveField = value
         End Set
      End Property
      
      ''' <summary>
      ''' language, level, permission and type are the remaining enum-select columns. They share one
      ''' element type, but each keeps its own element name.
      ''' </summary>
      <System.Xml.Serialization.XmlElementAttribute("language")>  _
      Public Property language() As SearchColumnEnumSelectField()
         Get
            Return Me.languageField
         End Get
         Set
            Me.languageField = value
         End Set
      End Property
      
      <System.Xml.Serialization.XmlElementAttribute("lastModifiedDate")>  _
      Public Property lastModifiedDate() As SearchColumnDateField()
         Get
            Return Me.lastModifiedDateField
         End Get
         Set
            Me.lastModifiedDateField = value
         End Set
      End Property
      
      <System.Xml.Serialization.XmlElementAttribute("level")>  _
      Public Property level() As SearchColumnEnumSelectField()
         Get
            Return Me.levelField
         End Get
         Set
            Me.levelField = value
         End Set
      End Property
      
      <System.Xml.Serialization.XmlElementAttribute("permission")>  _
      Public Property permission() As SearchColumnEnumSelectField()
         Get
            Return Me.permissionField
         End Get
         Set
            Me.permissionField = value
         End Set
      End Property
      
      <System.Xml.Serialization.XmlElementAttribute("phone")>  _
      Public Property phone() As SearchColumnStringField()
         Get
            Return Me.phoneField
         End Get
         Set
            Me.phoneField = value
         End Set
      End Property
      
      <System.Xml.Serialization.XmlElementAttribute("phoneticName")>  _
      Public Property phoneticName() As SearchColumnStringField()
         Get
            Return Me.phoneticNameField
         End Get
         Set
            Me.phoneticNameField = value
         End Set
      End Property
      
      <System.Xml.Serialization.XmlElementAttribute("shipAddress1")>  _
      Public Property shipAddress1() As SearchColumnStringField()
         Get
            Return Me.shipAddress1Field
         End Get
         Set
            Me.shipAddress1Field = value
         End Set
      End Property
      
      <System.Xml.Serialization.XmlElementAttribute("shipAddress2")>  _
      Public Property shipAddress2() As SearchColumnStringField()
         Get
            Return Me.shipAddress2Field
         End Get
         Set
            Me.shipAddress2Field = value
         End Set
      End Property
      
      <System.Xml.Serialization.XmlElementAttribute("shipAddress3")>  _
      Public Property shipAddress3() As SearchColumnStringField()
         Get
            Return Me.shipAddress3Field
         End Get
         Set
            Me.shipAddress3Field = value
         End Set
      End Property
      
      <System.Xml.Serialization.XmlElementAttribute("shipAddressee")>  _
      Public Property shipAddressee() As SearchColumnStringField()
         Get
            Return Me.shipAddresseeField
         End Get
         Set
            Me.shipAddresseeField = value
         End Set
      End Property
      
      <System.Xml.Serialization.XmlElementAttribute("shipAttention")>  _
      Public Property shipAttention() As SearchColumnStringField()
         Get
            Return Me.shipAttentionField
         End Get
         Set
            Me.shipAttentionField = value
         End Set
      End Property
      
      <System.Xml.Serialization.XmlElementAttribute("shipCity")>  _
      Public Property shipCity() As SearchColumnStringField()
         Get
            Return Me.shipCityField
         End Get
         Set
            Me.shipCityField = value
         End Set
      End Property
      
      <System.Xml.Serialization.XmlElementAttribute("shipCountry")>  _
      Public Property shipCountry() As SearchColumnEnumSelectField()
         Get
            Return Me.shipCountryField
         End Get
         Set
            Me.shipCountryField = value
         End Set
      End Property
      
      <System.Xml.Serialization.XmlElementAttribute("shipCountryCode")>  _
      Public Property shipCountryCode() As SearchColumnStringField()
         Get
            Return Me.shipCountryCodeField
         End Get
         Set
            Me.shipCountryCodeField = value
         End Set
      End Property
      
      <System.Xml.Serialization.XmlElementAttribute("shipPhone")>  _
      Public Property shipPhone() As SearchColumnStringField()
         Get
            Return Me.shipPhoneField
         End Get
         Set
            Me.shipPhoneField = value
         End Set
      End Property
      
      <System.Xml.Serialization.XmlElementAttribute("shipState")>  _
      Public Property shipState() As SearchColumnStringField()
         Get
            Return Me.shipStateField
         End Get
         Set
            Me.shipStateField = value
         End Set
      End Property
      
      ''' <summary>
      ''' shipZip is spelled differently from billZipCode and zipCode; the attribute string must
      ''' stay exactly as written to match the XML.
      ''' </summary>
      <System.Xml.Serialization.XmlElementAttribute("shipZip")>  _
      Public Property shipZip() As SearchColumnStringField()
         Get
            Return Me.shipZipField
         End Get
         Set
            Me.shipZipField = value
         End Set
      End Property
      
      <System.Xml.Serialization.XmlElementAttribute("state")>  _
      Public Property state() As SearchColumnStringField()
         Get
            Return Me.stateField
         End Get
         Set
            Me.stateField = value
         End Set
      End Property
      
      <System.Xml.Serialization.XmlElementAttribute("subscription")>  _
      Public Property subscription() As SearchColumnSelectField()
         Get
            Return Me.subscriptionField
         End Get
         Set
            Me.subscriptionField = value
         End Set
      End Property
      
      <System.Xml.Serialization.XmlElementAttribute("subscriptionDate")>  _
      Public Property subscriptionDate() As SearchColumnDateField()
         Get
            Return Me.subscriptionDateField
         End Get
         Set
            Me.subscriptionDateField = value
         End Set
      End Property
      
      <System.Xml.Serialization.XmlElementAttribute("subscriptionStatus")>  _
      Public Property subscriptionStatus() As SearchColumnBooleanField()
         Get
            Return Me.subscriptionStatusField
         End Get
         Set
            Me.subscriptionStatusField = value
         End Set
      End Property
      
      <System.Xml.Serialization.XmlElementAttribute("subsidiary")>  _
      Public Property subsidiary() As SearchColumnSelectField()
         Get
            Return Me.subsidiaryField
         End Get
         Set
            Me.subsidiaryField = value
         End Set
      End Property
      
      ''' <summary>
      ''' The property is named type but is an ordinary enum-select column array, serialised as
      ''' repeated type elements like the other columns.
      ''' </summary>
      <System.Xml.Serialization.XmlElementAttribute("type")>  _
      Public Property type() As SearchColumnEnumSelectField()
         Get
            Return Me.typeField
         End Get
         Set
            Me.typeField = value
         End Set
      End Property
      
      <System.Xml.Serialization.XmlElementAttribute("zipCode")>  _
      Public Property zipCode() As SearchColumnStringField()
         Get
            Return Me.zipCodeField
         End Get
         Set
            Me.zipCodeField = value
         End Set
      End Property
      
      ''' <summary>
      ''' Unlike the flattened columns, this array is written inside a wrapper element named after
      ''' the property, customFieldList, with each item as a customField element in the core
      ''' namespace rather than this type's namespace. For example, two items give one
      ''' customFieldList element containing two customField children. A Nothing array writes no
      ''' wrapper at all, and IsNullable false means Nothing entries are not written as nil
      ''' customField elements.
      ''' </summary>
      <System.Xml.Serialization.XmlArrayItemAttribute("customField", [Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com", IsNullable:=false)>  _
      Public Property customFieldList() As SearchColumnCustomField()
         Get
            ' Returns the stored array, shared with the caller as with the other columns.
            Return Me.customFieldListField
         End Get
         Set
            ' Stores the reference as given; an empty array and Nothing are both accepted.
            Me.customFieldListField = value
         End Set
      End Property
   End Class
   
   ''' <summary>
   ''' Carries the basic columns of one inventory detail row, with the same flattened-array pattern
   ''' as EntitySearchRowBasic but only six columns. Inheriting SearchRowBasic lets it be placed
   ''' wherever that base type is expected, including CustomSearchRowBasic.searchRowBasic.
   ''' </summary>
   <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
    System.SerializableAttribute(),  _
    System.Diagnostics.DebuggerStepThroughAttribute(),  _
    System.ComponentModel.DesignerCategoryAttribute("code"),  _
    System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
   Public Class InventoryDetailSearchRowBasic
      Inherits SearchRowBasic
      
      ''' <summary>
      ''' All backing arrays start as Nothing; a row built in code writes no elements until they are
      ''' set.
      ''' </summary>
      Private binNumberField() As SearchColumnSelectField
      
      Private externalIdField() As SearchColumnSelectField
      
      Private internalIdField() As SearchColumnSelectField
      
      Private inventoryNumberField() As SearchColumnSelectField
      
      ''' <summary>
      ''' quantity is the only double column here; the other five are select columns, so arithmetic
      ''' is possible only on quantity values.
      ''' </summary>
      Private quantityField() As SearchColumnDoubleField
      
      Private statusField() As SearchColumnSelectField
      
      ''' <summary>
      ''' Flattened like every column: each array item becomes its own binNumber element, and a
      ''' Nothing or empty array writes none.
      ''' </summary>
      <System.Xml.Serialization.XmlElementAttribute("binNumber")>  _
      Public Property binNumber() As SearchColumnSelectField()
         Get
            ' Returns the shared array, not a copy.
            Return Me.binNumberField
         End Get
         Set
            Me.binNumberField = value
         End Set
      End Property
      
      <System.Xml.Serialization.XmlElementAttribute("externalId")>  _
      Public Property externalId() As SearchColumnSelectField()
         Get
            Return Me.externalIdField
         End Get
         Set
            Me.externalIdField = value
         End Set
      End Property
      
      <System.Xml.Serialization.XmlElementAttribute("internalId")>  _
      Public Property internalId() As SearchColumnSelectField()
         Get
            Return Me.internalIdField
         End Get
         Set
            Me.internalIdField = value
         End Set
      End Property
      
      <System.Xml.Serialization.XmlElementAttribute("inventoryNumber")>  _
      Public Property inventoryNumber() As SearchColumnSelectField()
         Get
            Return Me.inventoryNumberField
         End Get
         Set
            Me.inventoryNumberField = value
         End Set
      End Property
      
      ''' <summary>
      ''' Renaming the property is harmless to the XML; changing the quantity string in the
      ''' attribute is not.
      ''' </summary>
      <System.Xml.Serialization.XmlElementAttribute("quantity")>  _
      Public Property quantity() As SearchColumnDoubleField()
         Get
            ' Callers should check for Nothing before reading quantity values.
            Return Me.quantityField
         End Get
         Set
            Me.quantityField = value
         End Set
      End Property
      
      ''' <summary>
      ''' status is a select column, the same type as binNumber and inventoryNumber.
      ''' </summary>
      <System.Xml.Serialization.XmlElementAttribute("status")>  _
      Public Property status() As SearchColumnSelectField()
         Get
            Return Me.statusField
         End Get
         Set
            Me.statusField = value
         End Set
      End Property
   End Class
   
   ''' <summary>
   ''' One promotion code search result. basic holds the promotion code's own columns, userJoin
   ''' holds the columns of a related employee row, and customSearchJoin holds any custom joins.
   ''' Inheriting SearchRow lets it stand wherever that base type is expected. Its XmlType namespace
   ''' is the marketing one, which differs from the common namespace of the basic row types.
   ''' </summary>
   <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
    System.SerializableAttribute(),  _
    System.Diagnostics.DebuggerStepThroughAttribute(),  _
    System.ComponentModel.DesignerCategoryAttribute("code"),  _
    System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:marketing_2023_2.lists.webservices.netsuite.com")>  _
   Public Class PromotionCodeSearchRow
      Inherits SearchRow
      
      ''' <summary>
      ''' basic and userJoin are single objects, not arrays, so each row carries at most one of
      ''' each.
      ''' </summary>
      Private basicField As PromotionCodeSearchRowBasic
      
      Private userJoinField As EmployeeSearchRowBasic
      
      ''' <summary>
      ''' The only array member of this class; it starts as Nothing like the others.
      ''' </summary>
      Private customSearchJoinField() As CustomSearchRowBasic
      
      ''' <summary>
      ''' With no XmlElementAttribute, the element name is the property name, so renaming this
      ''' property also renames the XML element and breaks matching. Nothing writes no element.
      ''' </summary>
      Public Property basic() As PromotionCodeSearchRowBasic
         Get
            Return Me.basicField
         End Get
         Set
            Me.basicField = value
         End Set
      End Property
      
      ''' <summary>
      ''' Typed as EmployeeSearchRowBasic, so only that type's columns can appear under userJoin.
      ''' </summary>
      Public Property userJoin() As EmployeeSearchRowBasic
         Get
            Return Me.userJoinField
         End Get
         Set
            Me.userJoinField = value
         End Set
      End Property
      
      ''' <summary>
      ''' Flattened like the columns: each entry becomes its own customSearchJoin element, so one
      ''' row can carry several CustomSearchRowBasic entries.
      ''' </summary>
      <System.Xml.Serialization.XmlElementAttribute("customSearchJoin")>  _
      Public Property customSearchJoin() As CustomSearchRowBasic()
         Get
            ' Returns the shared array, not a copy, as with every array property here.
            Return Me.customSearchJoinField
         End Get
         Set
            Me.customSearchJoinField = value
         End Set
      End Property
   End Class
   
   ''' <summary>
   ''' Pairs a CustomizationRef with one SearchRowBasic, so a search row can carry columns from a
   ''' record type known only through that reference. It does not itself inherit SearchRowBasic, so
   ''' it cannot be nested as another object's searchRowBasic.
   ''' </summary>
   <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
    System.SerializableAttribute(),  _
    System.Diagnostics.DebuggerStepThroughAttribute(),  _
    System.ComponentModel.DesignerCategoryAttribute("code"),  _
    System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
   Public Class CustomSearchRowBasic
      
      ''' <summary>
      ''' Both fields start as Nothing. Nothing in this class requires them to be set together, so
      ''' readers should check each one.
      ''' </summary>
      Private customizationRefField As CustomizationRef
      
      ''' <summary>
      ''' Declared as the base SearchRowBasic, so any derived row such as EntitySearchRowBasic or
      ''' InventoryDetailSearchRowBasic can be stored here, and the XML must identify the concrete
      ''' type for the reader to rebuild it.
      ''' </summary>
      Private searchRowBasicField As SearchRowBasic
      
      ''' <summary>
      ''' Without XmlElementAttribute, the element is named customizationRef after the property.
      ''' </summary>
      Public Property customizationRef() As CustomizationRef
         Get
            Return Me.customizationRefField
         End Get
         Set
            Me.customizationRefField = value
         End Set
      End Property
      
      ''' <summary>
      ''' Reading this property gives the base type; cast to the concrete row type to reach its
      ''' columns.
      ''' </summary>
      Public Property searchRowBasic() As SearchRowBasic
         Get
            Return Me.searchRowBasicField
         End Get
         Set
            Me.searchRowBasicField = value
         End Set
      End Property
   End Class
   
   ''' <summary>
   ''' One campaign search result, with the campaign's own columns in basic and eight single-object
   ''' join rows for related records, plus a flattened customSearchJoin array. Each join is typed to
   ''' one basic row class, so only that class's columns can appear under that join's element.
   ''' </summary>
   <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
    System.SerializableAttribute(),  _
    System.Diagnostics.DebuggerStepThroughAttribute(),  _
    System.ComponentModel.DesignerCategoryAttribute("code"),  _
    System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:marketing_2023_2.lists.webservices.netsuite.com")>  _
   Public Class CampaignSearchRow
      Inherits SearchRow
      
      ''' <summary>
      ''' Every field starts as Nothing; a response may fill any combination of joins.
      ''' </summary>
      Private basicField As CampaignSearchRowBasic
      
      ''' <summary>
      ''' Reuses EntitySearchRowBasic from this file, so the recipient columns arrive as the same
      ''' flattened arrays described there.
      ''' </summary>
      Private campaignRecipientJoinField As EntitySearchRowBasic
      
      Private fileJoinField As FileSearchRowBasic
      
      Private messagesJoinField As MessageSearchRowBasic
      
      ''' <summary>
      ''' Each join has its own element name taken from the property name, so joins sharing a basic
      ''' type are still told apart in the XML.
      ''' </summary>
      Private originatingLeadJoinField As OriginatingLeadSearchRowBasic
      
      Private promotionCodeJoinField As PromotionCodeSearchRowBasic
      
      Private transactionJoinField As TransactionSearchRowBasic
      
      ''' <summary>
      ''' userJoin and userNotesJoin are different joins with different types, employee and note.
      ''' They are separate elements, and one is never copied into the other.
      ''' </summary>
      Private userJoinField As EmployeeSearchRowBasic
      
      Private userNotesJoinField As NoteSearchRowBasic
      
      Private customSearchJoinField() As CustomSearchRowBasic
      
      ''' <summary>
      ''' Renaming any of these properties renames its XML element, because none carries an
      ''' XmlElementAttribute.
      ''' </summary>
      Public Property basic() As CampaignSearchRowBasic
         Get
            Return Me.basicField
         End Get
         Set
            Me.basicField = value
         End Set
      End Property
      
      ''' <summary>
      ''' The getter returns the stored row object, so changes made through it alter this campaign
      ''' row.
      ''' </summary>
      Public Property campaignRecipientJoin() As EntitySearchRowBasic
         Get
            Return Me.campaignRecipientJoinField
         End Get
         Set
            Me.campaignRecipientJoinField = value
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
      
      Public Property messagesJoin() As MessageSearchRowBasic
         Get
            Return Me.messagesJoinField
         End Get
         Set
            Me.messagesJoinField = value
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
      
      ''' <summary>
      ''' Holds a PromotionCodeSearchRowBasic, the same basic type that PromotionCodeSearchRow.basic
      ''' uses.
      ''' </summary>
      Public Property promotionCodeJoin() As PromotionCodeSearchRowBasic
         Get
            Return Me.promotionCodeJoinField
         End Get
         Set
            Me.promotionCodeJoinField = value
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
      ''' Each entry writes one customSearchJoin element; a Nothing or empty array writes none.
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
   ''' One custom list search result with only basic and userJoin. Unlike most row classes here, it
   ''' has no customSearchJoin member, so custom joins cannot be carried on this row. Its XmlType
   ''' namespace is the customization one.
   ''' </summary>
   <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
    System.SerializableAttribute(),  _
    System.Diagnostics.DebuggerStepThroughAttribute(),  _
    System.ComponentModel.DesignerCategoryAttribute("code"),  _
    System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:customization_2023_2.setup.webservices.netsuite.com")>  _
   Public Class CustomListSearchRow
      Inherits SearchRow
      
      ''' <summary>
      ''' Both fields start as Nothing, and each row holds at most one of each.
      ''' </summary>
      Private basicField As CustomListSearchRowBasic
      
      Private userJoinField As EmployeeSearchRowBasic
      
      ''' <summary>
      ''' Element named basic after the property; Nothing writes nothing.
      ''' </summary>
      Public Property basic() As CustomListSearchRowBasic
         Get
            Return Me.basicField
         End Get
         Set
            Me.basicField = value
         End Set
      End Property
      
      ''' <summary>
      ''' Same employee basic type as the other userJoin members in this file.
      ''' </summary>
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
   ''' One custom record search result: the record's own columns, joins to file, message, note and
   ''' two employee rows, and a flattened customSearchJoin array. It shares the customization
   ''' namespace with CustomListSearchRow.
   ''' </summary>
   <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
    System.SerializableAttribute(),  _
    System.Diagnostics.DebuggerStepThroughAttribute(),  _
    System.ComponentModel.DesignerCategoryAttribute("code"),  _
    System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:customization_2023_2.setup.webservices.netsuite.com")>  _
   Public Class CustomRecordSearchRow
      Inherits SearchRow
      
      ''' <summary>
      ''' All fields start as Nothing; a response may fill any combination.
      ''' </summary>
      Private basicField As CustomRecordSearchRowBasic
      
      Private fileJoinField As FileSearchRowBasic
      
      Private messagesJoinField As MessageSearchRowBasic
      
      ''' <summary>
      ''' ownerJoin and userJoin have the same type, EmployeeSearchRowBasic, and are told apart only
      ''' by element name. Swapping the properties would put owner columns where user columns are
      ''' expected.
      ''' </summary>
      Private ownerJoinField As EmployeeSearchRowBasic
      
      Private userJoinField As EmployeeSearchRowBasic
      
      Private userNotesJoinField As NoteSearchRowBasic
      
      Private customSearchJoinField() As CustomSearchRowBasic
      
      Public Property basic() As CustomRecordSearchRowBasic
         Get
            Return Me.basicField
         End Get
         Set
            Me.basicField = value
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
      
      Public Property messagesJoin() As MessageSearchRowBasic
         Get
            Return Me.messagesJoinField
         End Get
         Set
            Me.messagesJoinField = value
         End Set
      End Property
      
      ''' <summary>
      ''' Element named ownerJoin after the property; keep the name to stay matched with responses.
      ''' </summary>
      Public Property ownerJoin() As EmployeeSearchRowBasic
         Get
            Return Me.ownerJoinField
         End Get
         Set
            Me.ownerJoinField = value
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
      ''' Flattened: one customSearchJoin element per entry.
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
   ''' One merchandise hierarchy node search result. Both basic and parentNodeJoin use
   ''' MerchandiseHierarchyNodeSearchRowBasic, so the same column type describes the node and its
   ''' parent.
   ''' </summary>
   <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
    System.SerializableAttribute(),  _
    System.Diagnostics.DebuggerStepThroughAttribute(),  _
    System.ComponentModel.DesignerCategoryAttribute("code"),  _
    System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
   Public Class MerchandiseHierarchyNodeSearchRow
      Inherits SearchRow
      
      ''' <summary>
      ''' Both single fields and the array start as Nothing.
      ''' </summary>
      Private basicField As MerchandiseHierarchyNodeSearchRowBasic
      
      ''' <summary>
      ''' A second instance of the basic type, told apart from basicField only by element name. Read
      ''' basic for the node itself and parentNodeJoin for its parent's columns.
      ''' </summary>
      Private parentNodeJoinField As MerchandiseHierarchyNodeSearchRowBasic
      
      Private customSearchJoinField() As CustomSearchRowBasic
      
      Public Property basic() As MerchandiseHierarchyNodeSearchRowBasic
         Get
            Return Me.basicField
         End Get
         Set
            Me.basicField = value
         End Set
      End Property
      
      ''' <summary>
      ''' Renaming this property renames the parentNodeJoin element, because no XmlElementAttribute
      ''' fixes the name.
      ''' </summary>
      Public Property parentNodeJoin() As MerchandiseHierarchyNodeSearchRowBasic
         Get
            Return Me.parentNodeJoinField
         End Get
         Set
            Me.parentNodeJoinField = value
         End Set
      End Property
      
      ''' <summary>
      ''' Flattened: each entry becomes its own customSearchJoin element.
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
   ''' One payment option search result with its own columns and one transaction join. It has no
   ''' customSearchJoin member, so custom joins cannot be carried.
   ''' </summary>
   <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
    System.SerializableAttribute(),  _
    System.Diagnostics.DebuggerStepThroughAttribute(),  _
    System.ComponentModel.DesignerCategoryAttribute("code"),  _
    System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
   Public Class PaymentOptionSearchRow
      Inherits SearchRow
      
      ''' <summary>
      ''' Both fields start as Nothing; either may be absent.
      ''' </summary>
      Private basicField As PaymentOptionSearchRowBasic
      
      Private transactionJoinField As TransactionSearchRowBasic
      
      Public Property basic() As PaymentOptionSearchRowBasic
         Get
            Return Me.basicField
         End Get
         Set
            Me.basicField = value
         End Set
      End Property
      
      ''' <summary>
      ''' Same TransactionSearchRowBasic type as the transaction joins of the campaign and BOM
      ''' revision rows.
      ''' </summary>
      Public Property transactionJoin() As TransactionSearchRowBasic
         Get
            Return Me.transactionJoinField
         End Get
         Set
            Me.transactionJoinField = value
         End Set
      End Property
   End Class
   
   ''' <summary>
   ''' One payment instrument search result with its own columns plus single customer and
   ''' transaction joins. Like PaymentOptionSearchRow, it has no customSearchJoin member.
   ''' </summary>
   <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
    System.SerializableAttribute(),  _
    System.Diagnostics.DebuggerStepThroughAttribute(),  _
    System.ComponentModel.DesignerCategoryAttribute("code"),  _
    System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
   Public Class PaymentInstrumentSearchRow
      Inherits SearchRow
      
      ''' <summary>
      ''' All three fields start as Nothing.
      ''' </summary>
      Private basicField As PaymentInstrumentSearchRowBasic
      
      Private customerJoinField As CustomerSearchRowBasic
      
      Private transactionJoinField As TransactionSearchRowBasic
      
      Public Property basic() As PaymentInstrumentSearchRowBasic
         Get
            Return Me.basicField
         End Get
         Set
            Me.basicField = value
         End Set
      End Property
      
      ''' <summary>
      ''' Holds a CustomerSearchRowBasic, so only customer columns can appear under customerJoin.
      ''' </summary>
      Public Property customerJoin() As CustomerSearchRowBasic
         Get
            Return Me.customerJoinField
         End Get
         Set
            Me.customerJoinField = value
         End Set
      End Property
      
      ''' <summary>
      ''' Element named transactionJoin after the property; Nothing writes no element.
      ''' </summary>
      Public Property transactionJoin() As TransactionSearchRowBasic
         Get
            Return Me.transactionJoinField
         End Get
         Set
            Me.transactionJoinField = value
         End Set
      End Property
   End Class
   
   ''' <summary>
   ''' One BOM revision search result. It holds the revision's own columns, single joins to a bill
   ''' of materials, a component and a transaction, and a flattened customSearchJoin array.
   ''' </summary>
   <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
    System.SerializableAttribute(),  _
    System.Diagnostics.DebuggerStepThroughAttribute(),  _
    System.ComponentModel.DesignerCategoryAttribute("code"),  _
    System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
   Public Class BomRevisionSearchRow
      Inherits SearchRow
      
      ''' <summary>
      ''' All fields start as Nothing; a response may fill any combination.
      ''' </summary>
      Private basicField As BomRevisionSearchRowBasic
      
      Private billOfMaterialsJoinField As BomSearchRowBasic
      
      ''' <summary>
      ''' componentJoin is a single object, not an array, so each row carries at most one
      ''' component's columns.
      ''' </summary>
      Private componentJoinField As BomRevisionComponentSearchRowBasic
      
      Private transactionJoinField As TransactionSearchRowBasic
      
      Private customSearchJoinField() As CustomSearchRowBasic
      
      Public Property basic() As BomRevisionSearchRowBasic
         Get
            Return Me.basicField
         End Get
         Set
            Me.basicField = value
         End Set
      End Property
      
      ''' <summary>
      ''' Typed BomSearchRowBasic, distinct from the BomRevisionSearchRowBasic used by basic.
      ''' </summary>
      Public Property billOfMaterialsJoin() As BomSearchRowBasic
         Get
            Return Me.billOfMaterialsJoinField
         End Get
         Set
            Me.billOfMaterialsJoinField = value
         End Set
      End Property
      
      ''' <summary>
      ''' Assigning a new object replaces the whole component join; the previous object is not
      ''' merged.
      ''' </summary>
      Public Property componentJoin() As BomRevisionComponentSearchRowBasic
         Get
            Return Me.componentJoinField
         End Get
         Set
            Me.componentJoinField = value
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
      
      ''' <summary>
      ''' Each entry writes one customSearchJoin element; a Nothing or empty array writes none.
      ''' </summary>
      <System.Xml.Serialization.XmlElementAttribute("customSearchJoin")>  _
      Public Property customSearchJoin() As CustomSearchRowBasic()
         Get
            ' Returns the shared array, not a copy.
            Return Me.customSearchJoinField
         End Get
         Set
            Me.customSearchJoinField = value
         End Set
      End Property
   End Class
   
End Namespace
