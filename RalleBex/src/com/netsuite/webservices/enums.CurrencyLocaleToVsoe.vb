Imports System.Xml.Serialization

Namespace com.netsuite.webservices

  ''' <summary>
  ''' Declares the fixed value sets that the web service types exchange as XML text, one Enum per
  ''' schema type. XmlTypeAttribute ties each Enum to the schema namespace it belongs to.
  ''' XmlSerializer writes and reads a member by its identifier, so the exact spelling, including
  ''' any leading underscore and letter case, is the value on the wire. Declaration order only sets
  ''' the integer behind each member: numbering starts at 0, and a member after an assigned one
  ''' counts on from that assigned value. No enum refers to another, so each can change alone, but
  ''' reordering members changes every integer that code casts or stores.
  ''' </summary>
  <System.SerializableAttribute(), _
   System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"), _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:types.accounting_2023_2.lists.webservices.netsuite.com")> _
  Public Enum CurrencyLocale
    ''' <summary>
    ''' Being first, this member has value 0, which is what an unassigned CurrencyLocale field
    ''' holds.
    ''' </summary>
    _unitedStatesEnglish
    _canadaEnglish
    _unitedKingdomEnglish
    _australiaEnglish
    _newZealandEnglish
    ''' <summary>
    ''' _euro is 5, so adding locales after it keeps the integers 0 to 5 unchanged for code that
    ''' stores or casts them.
    ''' </summary>
    _euro
  End Enum

  ''' <summary>
  ''' The text read or written is "_beforeNumber" or "_afterNumber". Text matching no member makes
  ''' XmlSerializer throw while reading, so the spelling must match the service exactly.
  ''' </summary>
  <System.SerializableAttribute(), _
   System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"), _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:types.accounting_2023_2.lists.webservices.netsuite.com")> _
  Public Enum CurrencySymbolPlacement
    _beforeNumber
    _afterNumber
  End Enum

  ''' <summary>
  ''' Values are _auto = 0, _on = 1 and _off = 2, so an unassigned field reads as _auto.
  ''' </summary>
  <System.SerializableAttribute(), _
   System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"), _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:types.relationships_2023_2.lists.webservices.netsuite.com")> _
  Public Enum CustomerCreditHoldOverride
    _auto
    _on
    _off
  End Enum

  ''' <summary>
  ''' _none is 1, not 0, so an unassigned field of this type holds _edit rather than meaning no
  ''' access.
  ''' </summary>
  <System.SerializableAttribute(), _
   System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"), _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:types.customization_2023_2.setup.webservices.netsuite.com")> _
  Public Enum CustomizationAccessLevel
    _edit
    _none
    _view
  End Enum

  ''' <summary>
  ''' Members run alphabetically, so _normal is 3 and the zero default is _disabled, not _normal.
  ''' </summary>
  <System.SerializableAttribute(), _
   System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"), _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:types.customization_2023_2.setup.webservices.netsuite.com")> _
  Public Enum CustomizationDisplayType
    _disabled
    _hidden
    _inlineText
    _normal
    _showAsList
  End Enum

  ''' <summary>
  ''' Six members numbered 0 to 5 in the order shown. An unset field therefore reads as
  ''' _currentDateTime.
  ''' </summary>
  <System.SerializableAttribute(), _
   System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"), _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:types.customization_2023_2.setup.webservices.netsuite.com")> _
  Public Enum CustomizationDynamicDefault
    _currentDateTime
    _currentUser
    _currentUsersDepartment
    _currentUsersLocation
    _currentUsersSubsidiary
    _currentUsersSupervisor
  End Enum

  ''' <summary>
  ''' The XML carries the member name, such as _greaterThanOrEqual, not a symbol. The integers run 0
  ''' for _equal to 5 for _notEqual and do not follow the ordering the names describe.
  ''' </summary>
  <System.SerializableAttribute(), _
   System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"), _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:types.customization_2023_2.setup.webservices.netsuite.com")> _
  Public Enum CustomizationFilterCompareType
    _equal
    _greaterThan
    _greaterThanOrEqual
    _lessThan
    _lessThanOrEqual
    _notEqual
  End Enum

  ''' <summary>
  ''' Shares _edit and _none at 0 and 1 with CustomizationAccessLevel, but _run sits at 2, where
  ''' _view sits there. Converting between the two types by integer would turn _run into _view, so
  ''' map them by name.
  ''' </summary>
  <System.SerializableAttribute(), _
   System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"), _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:types.customization_2023_2.setup.webservices.netsuite.com")> _
  Public Enum CustomizationSearchLevel
    _edit
    _none
    _run
  End Enum

  ''' <summary>
  ''' For the days declared, the integers match System.DayOfWeek, from Sunday = 0 to Friday = 5. A
  ''' CType between the two therefore keeps the day.
  ''' </summary>
  <System.SerializableAttribute(), _
   System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"), _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:types.demandplanning_2023_2.transactions.webservices.netsuite.com")> _
  Public Enum DayOfTheWeek
    _sunday
    _monday
    _tuesday
    _wednesday
    _thursday
    _friday
  End Enum

  ''' <summary>
  ''' Order runs from longest period to shortest, _monthly = 0 to _daily = 2. A larger integer means
  ''' a shorter period, not a longer one.
  ''' </summary>
  <System.SerializableAttribute(), _
   System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"), _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:types.demandplanning_2023_2.transactions.webservices.netsuite.com")> _
  Public Enum DemandPlanCalendarType
    _monthly
    _weekly
    _daily
  End Enum

  ''' <summary>
  ''' _january is 0, one less than DateTime.Month. For example, _march (2) is month 3, so add 1 when
  ''' mapping to a calendar month.
  ''' </summary>
  <System.SerializableAttribute(), _
   System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"), _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:types.demandplanning_2023_2.transactions.webservices.netsuite.com")> _
  Public Enum DemandPlanMonth
    _january
    _february
    _march
    _april
    _may
    _june
  End Enum

  ''' <summary>
  ''' The sole member is declared without an underscore, so its XML text is hour. Being the only
  ''' member, it is also value 0 and the default.
  ''' </summary>
  <System.SerializableAttribute(), _
   System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"), _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:types.core_2023_2.platform.webservices.netsuite.com")> _
  Public Enum DurationUnit
    hour
  End Enum

  ''' <summary>
  ''' _fixed = 0 and _hourly = 1, so an unassigned field reads as _fixed.
  ''' </summary>
  <System.SerializableAttribute(), _
   System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"), _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:types.employees_2023_2.lists.webservices.netsuite.com")> _
  Public Enum EmployeeAccruedTimeAccrualMethod
    _fixed
    _hourly
  End Enum

  ''' <summary>
  ''' _active is 0, so a status field that is never set reads as active.
  ''' </summary>
  <System.SerializableAttribute(), _
   System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"), _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:types.employees_2023_2.lists.webservices.netsuite.com")> _
  Public Enum EmployeeDirectDepositAccountStatus
    _active
    _inactive
  End Enum

  ''' <summary>
  ''' Folder kinds are numbered 0 to 5 alphabetically, and _appPackages is the zero default.
  ''' </summary>
  <System.SerializableAttribute(), _
   System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"), _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:types.filecabinet_2023_2.documents.webservices.netsuite.com")> _
  Public Enum FolderFolderType
    _appPackages
    _attachmentsReceived
    _attachmentsSent
    _documentsAndFiles
    _emailTemplates
    _faxTemplates
  End Enum

  ''' <summary>
  ''' These members carry no underscore, so the text written is the bare name, such as
  ''' budgetCategory, unlike the underscored enums around it.
  ''' </summary>
  <System.SerializableAttribute(), _
   System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"), _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:types.core_2023_2.platform.webservices.netsuite.com")> _
  Public Enum GetAllRecordType
    budgetCategory
    campaignAudience
    campaignCategory
    campaignChannel
    campaignFamily
    campaignOffer
  End Enum

  ''' <summary>
  ''' Bare names again, numbered 0 (crmCustomField) to 5 (itemNumberCustomField). Inserting a member
  ''' shifts the integers of all members after it.
  ''' </summary>
  <System.SerializableAttribute(), _
   System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"), _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:types.core_2023_2.platform.webservices.netsuite.com")> _
  Public Enum GetCustomizationType
    crmCustomField
    customList
    customRecordType
    entityCustomField
    itemCustomField
    itemNumberCustomField
  End Enum

  ''' <summary>
  ''' Two limit kinds, _accountLimit = 0 and _integrationLimit = 1.
  ''' </summary>
  <System.SerializableAttribute(), _
   System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"), _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:types.core_2023_2.platform.webservices.netsuite.com")> _
  Public Enum GetIntegrationGovernanceInfoLimitType
    _accountLimit
    _integrationLimit
  End Enum

  <System.SerializableAttribute(), _
   System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"), _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:types.core_2023_2.platform.webservices.netsuite.com")> _
  Public Enum GetSelectValueFilterOperator
    contains
    ''' <summary>
    ''' The brackets let the keyword Is serve as a name. The member is still called is, which is its
    ''' XML text, and a qualified use after a dot needs no brackets.
    ''' </summary>
    [is]
    startsWith
  End Enum

  ''' <summary>
  ''' Order is alphabetical, not the shipment's progress. _closed is 0 and _toBeShipped is 4, so
  ''' comparing integers does not compare stages.
  ''' </summary>
  <System.SerializableAttribute(), _
   System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"), _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:types.purchases_2023_2.transactions.webservices.netsuite.com")> _
  Public Enum InboundShipmentShipmentStatus
    _closed
    _inTransit
    _partiallyReceived
    _received
    _toBeShipped
  End Enum

  ''' <summary>
  ''' customer through estimate are 0 to 3 here, as in InitializeRefType, but vendor is 4 here and
  ''' 19 there. Convert between the two by name, never by integer.
  ''' </summary>
  <System.SerializableAttribute(), _
   System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"), _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:types.core_2023_2.platform.webservices.netsuite.com")> _
  Public Enum InitializeAuxRefType
    customer
    customerPayment
    employee
    estimate
    vendor
  End Enum

  ''' <summary>
  ''' Members before salesOrder count 0 to 5, with returnAuthorization = 5, so the integers 6
  ''' through 17 have no name in this type.
  ''' </summary>
  <System.SerializableAttribute(), _
   System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"), _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:types.core_2023_2.platform.webservices.netsuite.com")> _
  Public Enum InitializeRefType
    customer
    customerPayment
    employee
    estimate
    purchaseOrder
    returnAuthorization
    ' The program casts the number 18 to this member, so its value is fixed.
    salesOrder = 18
    ''' <summary>
    ''' Counts on from salesOrder, so vendor is 19. A member inserted above salesOrder shifts
    ''' nothing here, but one inserted between salesOrder and vendor would push vendor to 20.
    ''' </summary>
    vendor
  End Enum

  ''' <summary>
  ''' assemblyBuild through estimate count 0 to 6, and 7 to 11 are unnamed because of the value
  ''' assigned to invoice.
  ''' </summary>
  <System.SerializableAttribute(), _
   System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"), _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:types.core_2023_2.platform.webservices.netsuite.com")> _
  Public Enum InitializeType
    assemblyBuild
    cashRefund
    cashSale
    creditMemo
    customerPayment
    depositApplication
    estimate
    ' The program casts the number 12 to this member, so its value is fixed.
    invoice = 12
    ''' <summary>
    ''' Counts on from invoice: itemFulfillment 13, itemReceipt 14, purchaseOrder 15,
    ''' returnAuthorization 16, salesOrder 17, vendorBill 18, vendorPayment 19. salesOrder is
    ''' therefore 17 here but 18 in InitializeRefType.
    ''' </summary>
    itemFulfillment
    itemReceipt
    purchaseOrder
    returnAuthorization
    salesOrder
    vendorBill
    vendorPayment
  End Enum

  ''' <summary>
  ''' _linked = 0, _notLinked = 1, _pendingApproval = 2, so an unset status reads as linked.
  ''' </summary>
  <System.SerializableAttribute(), _
   System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"), _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:types.common_2023_2.platform.webservices.netsuite.com")> _
  Public Enum IntercoStatus
    _linked
    _notLinked
    _pendingApproval
  End Enum

  ''' <summary>
  ''' Each member's XML text is its identifier, except the one below that sets its own text.
  ''' </summary>
  <System.SerializableAttribute(), _
   System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"), _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:types.accounting_2023_2.lists.webservices.netsuite.com")> _
  Public Enum ItemCostEstimateType
    _averageCost
    _custom
    ''' <summary>
    ''' This identifier lacks the underscore its siblings have, so XmlEnumAttribute supplies
    ''' "_derivedFromMemberItems" as the text read and written. Code refers to
    ''' derivedFromMemberItems, the XML uses the underscored form, and its value is 2.
    ''' </summary>
    <System.Xml.Serialization.XmlEnumAttribute("_derivedFromMemberItems")> derivedFromMemberItems
    _itemDefinedCost
    _lastPurchasePrice
    _preferredVendorRate
    _purchaseOrderRate
    _purchasePrice
  End Enum

  ''' <summary>
  ''' Package types numbered 0 (_bag) to 5 (_bundle). _bag is the zero default.
  ''' </summary>
  <System.SerializableAttribute(), _
   System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"), _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:types.sales_2023_2.transactions.webservices.netsuite.com")> _
  Public Enum ItemFulfillmentPackageFedExAdmPackageTypeFedEx
    _bag
    _barrel
    _basketOrHamper
    _box
    _bucket
    _bundle
  End Enum

  ''' <summary>
  ''' _addFreight = 0 and _noFreight = 1, so an unassigned field reads as adding freight.
  ''' </summary>
  <System.SerializableAttribute(), _
   System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"), _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:types.sales_2023_2.transactions.webservices.netsuite.com")> _
  Public Enum ItemFulfillmentPackageFedExCodFreightTypeFedEx
    _addFreight
    _noFreight
  End Enum

  ''' <summary>
  ''' _any is the zero value, so a field never set holds _any rather than _cash.
  ''' </summary>
  <System.SerializableAttribute(), _
   System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"), _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:types.sales_2023_2.transactions.webservices.netsuite.com")> _
  Public Enum ItemFulfillmentPackageFedExCodMethodFedEx
    _any
    _cash
    _guaranteedFunds
  End Enum

  ''' <summary>
  ''' The only member, value 0. A field of this type holds it unless some other integer is cast in,
  ''' and such a value has no name to serialize.
  ''' </summary>
  <System.SerializableAttribute(), _
   System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"), _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:types.sales_2023_2.transactions.webservices.netsuite.com")> _
  Public Enum ItemFulfillmentPackageFedExDeliveryConfFedEx
    _signatureRequired
  End Enum

  ''' <summary>
  ''' _yourPackaging is last at 4. _fedExBox is the zero default.
  ''' </summary>
  <System.SerializableAttribute(), _
   System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"), _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:types.sales_2023_2.transactions.webservices.netsuite.com")> _
  Public Enum ItemFulfillmentPackageFedExPackagingFedEx
    _fedExBox
    _fedExEnvelope
    _fedExPak
    _fedExTube
    _yourPackaging
  End Enum

  ''' <summary>
  ''' Two alert kinds at 0 and 1.
  ''' </summary>
  <System.SerializableAttribute(), _
   System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"), _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:types.sales_2023_2.transactions.webservices.netsuite.com")> _
  Public Enum ItemFulfillmentPackageFedExPriorityAlertTypeFedEx
    _fedexPriorityAlert
    _fedexPriorityAlertPlus
  End Enum

  ''' <summary>
  ''' _serviceDefault is 3, not 0, so an unassigned field holds _adult rather than the member named
  ''' as the default.
  ''' </summary>
  <System.SerializableAttribute(), _
   System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"), _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:types.sales_2023_2.transactions.webservices.netsuite.com")> _
  Public Enum ItemFulfillmentPackageFedExSignatureOptionsFedEx
    _adult
    _direct
    _indirect
    _serviceDefault
  End Enum

  ''' <summary>
  ''' Two methods, _cashiersCheckMoneyOrder = 0 and _checkCashiersCheckMoneyOrder = 1.
  ''' </summary>
  <System.SerializableAttribute(), _
   System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"), _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:types.sales_2023_2.transactions.webservices.netsuite.com")> _
  Public Enum ItemFulfillmentPackageUpsCodMethodUps
    _cashiersCheckMoneyOrder
    _checkCashiersCheckMoneyOrder
  End Enum

  ''' <summary>
  ''' _noConfirmation comes first and is 0, so an unset field means no confirmation. The remaining
  ''' members are not in alphabetical order.
  ''' </summary>
  <System.SerializableAttribute(), _
   System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"), _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:types.sales_2023_2.transactions.webservices.netsuite.com")> _
  Public Enum ItemFulfillmentPackageUpsDeliveryConfUps
    _noConfirmation
    _adultSignature
    _deliveryConfirmation
    _signatureRequired
  End Enum

  ''' <summary>
  ''' _yourPackaging is 4 here, as in the FedEx packaging enum, but the two are separate types with
  ''' different members at 0 to 3.
  ''' </summary>
  <System.SerializableAttribute(), _
   System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"), _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:types.sales_2023_2.transactions.webservices.netsuite.com")> _
  Public Enum ItemFulfillmentPackageUpsPackagingUps
    _upsExpressBox
    _upsLetter
    _upsPak
    _upsTube
    _yourPackaging
  End Enum

  ''' <summary>
  ''' _deliveryConfirmation = 0 and _signatureConfirmation = 1.
  ''' </summary>
  <System.SerializableAttribute(), _
   System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"), _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:types.sales_2023_2.transactions.webservices.netsuite.com")> _
  Public Enum ItemFulfillmentPackageUspsDeliveryConfUsps
    _deliveryConfirmation
    _signatureConfirmation
  End Enum

  ''' <summary>
  ''' _parcel = 0 is the default, then _flatRateBox = 1 and _flatRateEnvelope = 2.
  ''' </summary>
  <System.SerializableAttribute(), _
   System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"), _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:types.sales_2023_2.transactions.webservices.netsuite.com")> _
  Public Enum ItemFulfillmentPackageUspsPackagingUsps
    _parcel
    _flatRateBox
    _flatRateEnvelope
  End Enum

  ''' <summary>
  ''' _parent = 0 and _child = 1, so an unset field reads as a parent.
  ''' </summary>
  <System.SerializableAttribute(), _
   System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"), _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:types.accounting_2023_2.lists.webservices.netsuite.com")> _
  Public Enum ItemMatrixType
    _parent
    _child
  End Enum

  ''' <summary>
  ''' _default is 2, not 0, so an unassigned field holds _allowBackOrdersButDisplayOutOfStockMessage
  ''' rather than _default.
  ''' </summary>
  <System.SerializableAttribute(), _
   System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"), _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:types.accounting_2023_2.lists.webservices.netsuite.com")> _
  Public Enum ItemOutOfStockBehavior
    _allowBackOrdersButDisplayOutOfStockMessage
    _allowBackOrdersWithNoOutOfStockMessage
    _default
    _disallowBackOrdersButDisplayOutOfStockMessage
    _removeItemWhenOutOfStock
  End Enum

  ''' <summary>
  ''' Four pricing bases numbered 0 to 3, with _byLineQuantity as the zero default.
  ''' </summary>
  <System.SerializableAttribute(), _
   System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"), _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:types.accounting_2023_2.lists.webservices.netsuite.com")> _
  Public Enum ItemOverallQuantityPricingType
    _byLineQuantity
    _byOverallItemQuantity
    _byOverallParentQuantity
    _byOverallScheduleQuantity
  End Enum

  ''' <summary>
  ''' Sources numbered alphabetically, from _phantom = 0 to _workOrder = 3.
  ''' </summary>
  <System.SerializableAttribute(), _
   System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"), _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:types.accounting_2023_2.lists.webservices.netsuite.com")> _
  Public Enum ItemSource
    _phantom
    _purchaseOrder
    _stock
    _workOrder
  End Enum

  ''' <summary>
  ''' The only member, so every field of this type holds _kg (0).
  ''' </summary>
  <System.SerializableAttribute(), _
   System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"), _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:types.accounting_2023_2.lists.webservices.netsuite.com")> _
  Public Enum ItemWeightUnit
    _kg
  End Enum

  ''' <summary>
  ''' _quantity = 0, _value = 1, _weight = 2.
  ''' </summary>
  <System.SerializableAttribute(), _
   System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"), _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:types.common_2023_2.platform.webservices.netsuite.com")> _
  Public Enum LandedCostMethod
    _quantity
    _value
    _weight
  End Enum

  ''' <summary>
  ''' _manual is 0 and is what an unset source reads as.
  ''' </summary>
  <System.SerializableAttribute(), _
   System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"), _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:types.common_2023_2.platform.webservices.netsuite.com")> _
  Public Enum LandedCostSource
    _manual
    _otherTransaction
    _otherTransactionExcludeTax
  End Enum

  ''' <summary>
  ''' Two members, _englishInternational = 0 and _englishUS = 1.
  ''' </summary>
  <System.SerializableAttribute(), _
   System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"), _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:types.common_2023_2.platform.webservices.netsuite.com")> _
  Public Enum Language
    _englishInternational
    _englishUS
  End Enum

  ''' <summary>
  ''' _minutes = 0 and _days = 1. A lag amount means nothing without this unit, so keep the two
  ''' together.
  ''' </summary>
  <System.SerializableAttribute(), _
   System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"), _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:types.supplychain_2023_2.lists.webservices.netsuite.com")> _
  Public Enum ManufacturingLagType
    _minutes
    _days
  End Enum

  ''' <summary>
  ''' _finishToStart = 0 is the default relation.
  ''' </summary>
  <System.SerializableAttribute(), _
   System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"), _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:types.supplychain_2023_2.lists.webservices.netsuite.com")> _
  Public Enum ManufacturingOperationTaskPredecessorPredecessorType
    _finishToStart
    _startToStart
  End Enum

  ''' <summary>
  ''' Alphabetical order puts _complete at 0, so an unassigned status reads as complete, not
  ''' _notStarted (2).
  ''' </summary>
  <System.SerializableAttribute(), _
   System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"), _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:types.supplychain_2023_2.lists.webservices.netsuite.com")> _
  Public Enum ManufacturingOperationTaskStatus
    _complete
    _inProgress
    _notStarted
  End Enum

  ''' <summary>
  ''' The upper-case part is part of the XML text, and XmlSerializer matches enum text
  ''' case-sensitively. "_PDF" is read, but "_pdf" is not.
  ''' </summary>
  <System.SerializableAttribute(), _
   System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"), _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:types.filecabinet_2023_2.documents.webservices.netsuite.com")> _
  Public Enum MediaType
    _BMPIMAGE
    _GIFIMAGE
    _JPGIMAGE
    _PDF
    _PJPGIMAGE
    _PLAINTEXT
    _PNGIMAGE
    _SVG
  End Enum

  <System.SerializableAttribute(), _
   System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"), _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:types.communication_2023_2.general.webservices.netsuite.com")> _
  Public Enum NoteDirection
    ''' <summary>
    ''' _incoming = 0 and _outgoing = 1.
    ''' </summary>
    _incoming
    _outgoing
  End Enum

  ''' <summary>
  ''' _visa is 0 and _other is 4. New brands added after _other keep these integers.
  ''' </summary>
  <System.SerializableAttribute(), _
   System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"), _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:types.accounting_2023_2.lists.webservices.netsuite.com")> _
  Public Enum PaymentCardBrand
    _visa
    _masterCard
    _americanExpress
    _discover
    _other
  End Enum

  ''' <summary>
  ''' _credit = 0 and _debit = 1.
  ''' </summary>
  <System.SerializableAttribute(), _
   System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"), _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:types.accounting_2023_2.lists.webservices.netsuite.com")> _
  Public Enum PaymentCardType
    _credit
    _debit
  End Enum

  ''' <summary>
  ''' _verified is 0, so a state field that is never assigned reads as verified.
  ''' </summary>
  <System.SerializableAttribute(), _
   System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"), _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:types.accounting_2023_2.lists.webservices.netsuite.com")> _
  Public Enum PaymentInstrumentState
    _verified
    _notVerified
    _rejected
  End Enum

  ''' <summary>
  ''' Without FlagsAttribute, a field holds exactly one operation. Several supported operations need
  ''' several values, not a bitwise Or.
  ''' </summary>
  <System.SerializableAttribute(), _
   System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"), _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:types.accounting_2023_2.lists.webservices.netsuite.com")> _
  Public Enum PaymentInstrumentSupportedOperation
    _authorization
    _capture
    _refund
    _sale
  End Enum

  ''' <summary>
  ''' _allSales = 0 and _firstSaleOnly = 1.
  ''' </summary>
  <System.SerializableAttribute(), _
   System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"), _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:types.marketing_2023_2.lists.webservices.netsuite.com")> _
  Public Enum PromotionCodeApplyDiscountTo
    _allSales
    _firstSaleOnly
  End Enum

  ''' <summary>
  ''' _multipleUses = 0 is the default, and _singleUse = 1.
  ''' </summary>
  <System.SerializableAttribute(), _
   System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"), _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:types.marketing_2023_2.lists.webservices.netsuite.com")> _
  Public Enum PromotionCodeUseType
    _multipleUses
    _singleUse
  End Enum

  ''' <summary>
  ''' account through paymentMethod count 0 to 19. The integers 20 to 135 are unnamed because of the
  ''' value assigned to priceLevel.
  ''' </summary>
  <System.SerializableAttribute(), _
   System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"), _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:types.core_2023_2.platform.webservices.netsuite.com")> _
  Public Enum RecordType
    account
    assemblyItem
    binTransfer
    contact
    contactRole
    customRecordType
    customer
    customerCategory
    estimate
    file
    inventoryAdjustment
    inventoryItem
    inventoryTransfer
    invoice
    item
    itemReceipt
    kit
    noninventoryResaleItem
    noninventorySaleItem
    paymentMethod
    ' The program casts the number 136 to this member, so its value is fixed.
    priceLevel = 136
    ''' <summary>
    ''' Counts on from priceLevel: salesOrder 137, salesTaxItem 138, serializedInventoryItem 139,
    ''' serviceResaleItem 140, serviceSaleItem 141, siteCategory 142, vendor 143.
    ''' </summary>
    salesOrder
    salesTaxItem
    serializedInventoryItem
    serviceResaleItem
    serviceSaleItem
    siteCategory
    vendor
  End Enum

  <System.SerializableAttribute(), _
   System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"), _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:types.scheduling_2023_2.activities.webservices.netsuite.com")> _
  Public Enum ResourceAllocationAllocationUnit
    ''' <summary>
    ''' _hours = 0 and _percentOfTime = 1. The unit decides how the allocated amount is read.
    ''' </summary>
    _hours
    _percentOfTime
  End Enum

  <System.SerializableAttribute(), _
   System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"), _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:types.scheduling_2023_2.activities.webservices.netsuite.com")> _
  Public Enum ResourceAllocationApprovalStatus
    ''' <summary>
    ''' _approved is 0, so an unset status reads as approved.
    ''' </summary>
    _approved
    _pendingApproval
    _rejected
  End Enum

  <System.SerializableAttribute(), _
   System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"), _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:types.sales_2023_2.transactions.webservices.netsuite.com")> _
  Public Enum SalesOrderOrderStatus
    ''' <summary>
    ''' _undefined is last at 8, not 0, so an unassigned field holds _pendingApproval.
    ''' </summary>
    _pendingApproval
    _pendingFulfillment
    _cancelled
    _partiallyFulfilled
    _pendingBillingPartFulfilled
    _pendingBilling
    _fullyBilled
    _closed
    _undefined
  End Enum

  ''' <summary>
  ''' Bare names, so the text is, for example, lastFiscalQuarter. Values run 0 (lastBusinessWeek) to
  ''' 5 (lastYear).
  ''' </summary>
  <System.SerializableAttribute(), _
   System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"), _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:types.core_2023_2.platform.webservices.netsuite.com")> _
  Public Enum SearchDate
    lastBusinessWeek
    lastFiscalQuarter
    lastFiscalYear
    lastMonth
    lastWeek
    lastYear
  End Enum

  <System.SerializableAttribute(), _
   System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"), _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:types.core_2023_2.platform.webservices.netsuite.com")> _
  Public Enum SearchDateFieldOperator
    ''' <summary>
    ''' after = 0 through notEmpty = 5. empty and notEmpty are operators here, not absent values.
    ''' </summary>
    after
    before
    empty
    notAfter
    notBefore
    notEmpty
  End Enum

  ''' <summary>
  ''' Same names and integers as SearchMultiSelectFieldOperator, but the two are distinct types in
  ''' one schema namespace, so each search field uses only its own.
  ''' </summary>
  <System.SerializableAttribute(), _
   System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"), _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:types.core_2023_2.platform.webservices.netsuite.com")> _
  Public Enum SearchEnumMultiSelectFieldOperator
    anyOf
    noneOf
  End Enum

  ''' <summary>
  ''' anyOf = 0 and noneOf = 1, matching the enum above by value but not by type.
  ''' </summary>
  <System.SerializableAttribute(), _
   System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"), _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:types.core_2023_2.platform.webservices.netsuite.com")> _
  Public Enum SearchMultiSelectFieldOperator
    anyOf
    noneOf
  End Enum

  ''' <summary>
  ''' Shares names with RecordType at different integers, for example customer is 3 here but 6 in
  ''' RecordType. Map between them by name.
  ''' </summary>
  <System.SerializableAttribute(), _
   System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"), _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:types.core_2023_2.platform.webservices.netsuite.com")> _
  Public Enum SearchRecordType
    account
    calendarEvent
    contact
    customer
    customRecord
    employee
    file
    inboundShipment
    inventoryNumber
    item
    note
    phoneCall
    salesTaxItem
    siteCategory
    task
    transaction
    vendor
  End Enum

  <System.SerializableAttribute(), _
   System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"), _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:types.core_2023_2.platform.webservices.netsuite.com")> _
  Public Enum SearchStringFieldOperator
    contains
    doesNotContain
    doesNotStartWith
    empty
    hasKeywords
    ''' <summary>
    ''' Escaped like is elsewhere: the member is named is and its XML text is is.
    ''' </summary>
    [is]
    ''' <summary>
    ''' IsNot is a keyword, so brackets are needed. The name and XML text are isNot.
    ''' </summary>
    [isNot]
    notEmpty
    startsWith
  End Enum

  <System.SerializableAttribute(), _
   System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"), _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:types.core_2023_2.platform.webservices.netsuite.com")> _
  Public Enum SearchTextNumberFieldOperator
    ''' <summary>
    ''' between = 0 is the default operator. The numbers run to lessThan = 5 in declared order.
    ''' </summary>
    between
    empty
    equalTo
    greaterThan
    greaterThanOrEqualTo
    lessThan
  End Enum

  ''' <summary>
  ''' _fedexUspsMore = 0 and _ups = 1. An unset carrier reads as the first.
  ''' </summary>
  <System.SerializableAttribute(), _
   System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"), _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:types.common_2023_2.platform.webservices.netsuite.com")> _
  Public Enum ShippingCarrier
    _fedexUspsMore
    _ups
  End Enum

  <System.SerializableAttribute(), _
   System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"), _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:types.accounting_2023_2.lists.webservices.netsuite.com")> _
  Public Enum SitemapPriority
    ''' <summary>
    ''' An identifier cannot begin with a digit, so each member starts with an underscore, and the
    ''' XML text keeps it, for example _03. Each member's integer equals its digits, so _03 is 3.
    ''' </summary>
    _00
    _01
    _02
    _03
    _04
    _05
  End Enum

  <System.SerializableAttribute(), _
   System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"), _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:types.faults_2023_2.platform.webservices.netsuite.com")> _
  Public Enum StatusDetailCodeType
    ''' <summary>
    ''' Upper-case names are written exactly as shown. DUP_RECORD is 0 and USER_ERROR is 12, in
    ''' alphabetical order.
    ''' </summary>
    DUP_RECORD
    INSUFFICIENT_PERMISSION
    INVALID_KEY_OR_REF
    INVALID_LOGIN_CREDENTIALS
    INVALID_RCRD_TYPE
    INVALID_SAVED_SRCH
    INVALID_SEARCH
    INVALID_SEARCH_PAGE_INDEX
    INVALID_SRCH
    RCRD_DSNT_EXIST
    SSS_REQUEST_LIMIT_EXCEEDED
    UNEXPECTED_ERROR
    USER_ERROR
  End Enum

  <System.SerializableAttribute(), _
   System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"), _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:types.core_2023_2.platform.webservices.netsuite.com")> _
  Public Enum StatusDetailType
    ''' <summary>
    ''' Brackets escape the keyword Error. The XML text is ERROR, and as value 0 it is what an
    ''' unassigned field holds.
    ''' </summary>
    [ERROR]
    WARN
    INFO
  End Enum

  <System.SerializableAttribute(), _
   System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"), _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:types.accounting_2023_2.lists.webservices.netsuite.com")> _
  Public Enum TermRecurrenceFrequency
    ''' <summary>
    ''' Ordered by period length: _monthly = 0 up to _annually = 3, so a larger integer means a
    ''' longer interval.
    ''' </summary>
    _monthly
    _quarterly
    _semiannually
    _annually
  End Enum

  <System.SerializableAttribute(), _
   System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"), _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:types.accounting_2023_2.lists.webservices.netsuite.com")> _
  Public Enum TokenFamily
    ''' <summary>
    ''' _adyen = 0, _cyberSource = 1, _stripe = 2.
    ''' </summary>
    _adyen
    _cyberSource
    _stripe
  End Enum

  <System.SerializableAttribute(), _
   System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"), _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:types.purchases_2023_2.transactions.webservices.netsuite.com")> _
  Public Enum TransactionBillVarianceStatus
    ''' <summary>
    ''' _pending = 0 and _posted = 1, so an unset status reads as pending.
    ''' </summary>
    _pending
    _posted
  End Enum

  <System.SerializableAttribute(), _
   System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"), _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:types.inventory_2023_2.transactions.webservices.netsuite.com")> _
  Public Enum TransferOrderOrderStatus
    ''' <summary>
    ''' Six statuses, from _pendingApproval = 0 to _pendingReceipt = 5. _rejected sits at 2, so the
    ''' integers do not track progress.
    ''' </summary>
    _pendingApproval
    _pendingFulfillment
    _rejected
    _partiallyFulfilled
    _pendingReceiptPartFulfilled
    _pendingReceipt
  End Enum

  <System.SerializableAttribute(), _
   System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"), _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:types.purchases_2023_2.transactions.webservices.netsuite.com")> _
  Public Enum VendorReturnAuthorizationOrderStatus
    ''' <summary>
    ''' Same layout as the sales and transfer status enums, with _pendingApproval at 0, but a
    ''' separate type with its own members.
    ''' </summary>
    _pendingApproval
    _pendingReturn
    _cancelled
    _partiallyReturned
    _pendingCreditPartReturned
    _pendingCredit
  End Enum

  <System.SerializableAttribute(), _
   System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"), _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:types.accounting_2023_2.lists.webservices.netsuite.com")> _
  Public Enum VsoeDeferral
    ''' <summary>
    ''' _deferBundleUntilDelivered = 0 and _deferUntilItemDelivered = 1.
    ''' </summary>
    _deferBundleUntilDelivered
    _deferUntilItemDelivered
  End Enum

  <System.SerializableAttribute(), _
   System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"), _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:types.accounting_2023_2.lists.webservices.netsuite.com")> _
  Public Enum VsoePermitDiscount
    ''' <summary>
    ''' _asAllowed = 0 is the default, and _never = 1.
    ''' </summary>
    _asAllowed
    _never
  End Enum

  <System.SerializableAttribute(), _
   System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"), _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:types.accounting_2023_2.lists.webservices.netsuite.com")> _
  Public Enum VsoeSopGroup
    ''' <summary>
    ''' _normal is 1, not 0, so an unassigned group holds _exclude.
    ''' </summary>
    _exclude
    _normal
    _software
  End Enum

End Namespace
