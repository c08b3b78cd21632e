' Holds the values that XmlSerializer maps to and from search-result XML: column holders for long
' and boolean values, an abstract row base that lists many concrete row types, two payment row
' shapes, and a set of custom-field column holders. None of these types has behaviour beyond
' storing values; the serializer does all the work by reflection over the public properties and
' their attributes. Value-type columns pair each value with a Specified flag that decides whether
' the element is written at all. Array and reference properties are simply omitted when they are
' Nothing. Subclasses reach the wire through the XmlInclude lists on the abstract bases, which let
' the serializer write and read xsi:type so the right subclass is rebuilt.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml
Imports System.Xml.Serialization

Namespace com.netsuite.webservices
    
    ''' <summary>
    ''' Column result holding a 64-bit integer. It adds only the value and its Specified flag to
    ''' whatever SearchColumnField serializes, and those inherited members are written before
    ''' searchValue.
    ''' </summary>
    <Serializable(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     DebuggerStepThrough(),  _
     DesignerCategory("code"),  _
     XmlType(Namespace:="urn:core_2023_2.platform.webservices.netsuite.com")>  _
    Public Class SearchColumnLongField
        Inherits SearchColumnField
        
        ''' <summary>
        ''' Long defaults to 0, so a zero stored here cannot be told apart from an absent value;
        ''' searchValueFieldSpecified is what separates the two cases.
        ''' </summary>
        Private searchValueField As Long
        
        Private searchValueFieldSpecified As Boolean
        
        ''' <summary>
        ''' With no XmlElement attribute, this maps to an element named after the property. On write
        ''' it appears only when searchValueSpecified is True: searchValue = 42 with the flag left
        ''' False produces no searchValue element at all.
        ''' </summary>
        Public Property searchValue() As Long
            Get
                Return Me.searchValueField
            End Get
            Set
                Me.searchValueField = value
            End Set
        End Property
        
        ''' <summary>
        ''' XmlSerializer recognises the pattern of a member name followed by Specified. On write it
        ''' checks this flag, and on read it sets the flag True when the element was present.
        ''' XmlIgnore keeps the flag itself out of the XML. Assigning searchValue does not touch
        ''' this flag, so a caller building a request must set both.
        ''' </summary>
        <XmlIgnoreAttribute()>  _
        Public Property searchValueSpecified() As Boolean
            Get
                Return Me.searchValueFieldSpecified
            End Get
            Set
                Me.searchValueFieldSpecified = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Same shape as SearchColumnLongField, but for a Boolean. The Specified flag matters even more
    ''' here, because False is both the default and a real answer.
    ''' </summary>
    <Serializable(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     DebuggerStepThrough(),  _
     DesignerCategory("code"),  _
     XmlType(Namespace:="urn:core_2023_2.platform.webservices.netsuite.com")>  _
    Public Class SearchColumnBooleanField
        Inherits SearchColumnField
        
        ''' <summary>
        ''' Stays False both when the response said false and when the element was missing; only
        ''' searchValueFieldSpecified distinguishes them.
        ''' </summary>
        Private searchValueField As Boolean
        
        Private searchValueFieldSpecified As Boolean
        
        ''' <summary>
        ''' Reading a missing element leaves this False and the flag False. Reading a present false
        ''' element leaves this False but the flag True.
        ''' </summary>
        Public Property searchValue() As Boolean
            Get
                Return Me.searchValueField
            End Get
            Set
                Me.searchValueField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Must be set True before serializing, or a True searchValue is silently dropped from the
        ''' output.
        ''' </summary>
        <XmlIgnoreAttribute()>  _
        Public Property searchValueSpecified() As Boolean
            Get
                Return Me.searchValueFieldSpecified
            End Get
            Set
                Me.searchValueFieldSpecified = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Abstract base with no members of its own. It exists so that a property or array typed as
    ''' SearchRowBasic can hold any of the listed row classes. Each XmlInclude registers a subclass
    ''' with XmlSerializer up front, so the serializer can write an xsi:type for that subclass and
    ''' map the xsi:type back on read. A row subclass that is not listed here makes XmlSerializer
    ''' throw when an instance is held through this base type.
    ''' </summary>
    <Serializable(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     DebuggerStepThrough(),  _
     DesignerCategory("code"),  _
     XmlType(Namespace:="urn:core_2023_2.platform.webservices.netsuite.com"),  _
     XmlInclude(GetType(PaymentOptionSearchRowBasic)),  _
     XmlInclude(GetType(PaymentInstrumentSearchRowBasic)),  _
     XmlInclude(GetType(InstallmentSearchRowBasic)),  _
     XmlInclude(GetType(VendorSubsidiaryRelationshipSearchRowBasic)),  _
     XmlInclude(GetType(CustomerSubsidiaryRelationshipSearchRowBasic)),  _
     XmlInclude(GetType(MerchandiseHierarchyNodeSearchRowBasic)),  _
     XmlInclude(GetType(EntityTaxRegistrationSearchRowBasic)),  _
     XmlInclude(GetType(MseSubsidiarySearchRowBasic)),  _
     XmlInclude(GetType(AssemblyItemBomSearchRowBasic)),  _
     XmlInclude(GetType(InboundShipmentSearchRowBasic)),  _
     XmlInclude(GetType(BomRevisionComponentSearchRowBasic)),  _
     XmlInclude(GetType(BomRevisionSearchRowBasic)),  _
     XmlInclude(GetType(BomSearchRowBasic)),  _
     XmlInclude(GetType(HcmJobSearchRowBasic)),  _
     XmlInclude(GetType(PaycheckSearchRowBasic)),  _
     XmlInclude(GetType(TaxTypeSearchRowBasic)),  _
     XmlInclude(GetType(SalesTaxItemSearchRowBasic)),  _
     XmlInclude(GetType(TaxGroupSearchRowBasic)),  _
     XmlInclude(GetType(TaxDetailSearchRowBasic)),  _
     XmlInclude(GetType(ConsolidatedExchangeRateSearchRowBasic)),  _
     XmlInclude(GetType(CostCategorySearchRowBasic)),  _
     XmlInclude(GetType(UsageSearchRowBasic)),  _
     XmlInclude(GetType(FairValuePriceSearchRowBasic)),  _
     XmlInclude(GetType(BillingAccountSearchRowBasic)),  _
     XmlInclude(GetType(AddressSearchRowBasic)),  _
     XmlInclude(GetType(AccountingTransactionSearchRowBasic)),  _
     XmlInclude(GetType(TimeSheetSearchRowBasic)),  _
     XmlInclude(GetType(TimeEntrySearchRowBasic)),  _
     XmlInclude(GetType(ItemAccountMappingSearchRowBasic)),  _
     XmlInclude(GetType(GlobalAccountMappingSearchRowBasic)),  _
     XmlInclude(GetType(BillingScheduleSearchRowBasic)),  _
     XmlInclude(GetType(ChargeSearchRowBasic)),  _
     XmlInclude(GetType(ResourceAllocationSearchRowBasic)),  _
     XmlInclude(GetType(ManufacturingOperationTaskSearchRowBasic)),  _
     XmlInclude(GetType(ManufacturingRoutingSearchRowBasic)),  _
     XmlInclude(GetType(ManufacturingCostTemplateSearchRowBasic)),  _
     XmlInclude(GetType(PayrollItemSearchRowBasic)),  _
     XmlInclude(GetType(CouponCodeSearchRowBasic)),  _
     XmlInclude(GetType(ItemRevisionSearchRowBasic)),  _
     XmlInclude(GetType(CurrencyRateSearchRowBasic)),  _
     XmlInclude(GetType(ItemSupplyPlanSearchRowBasic)),  _
     XmlInclude(GetType(ItemDemandPlanSearchRowBasic)),  _
     XmlInclude(GetType(CustomerMessageSearchRowBasic)),  _
     XmlInclude(GetType(OtherNameCategorySearchRowBasic)),  _
     XmlInclude(GetType(NexusSearchRowBasic)),  _
     XmlInclude(GetType(PricingSearchRowBasic)),  _
     XmlInclude(GetType(ItemBinNumberSearchRowBasic)),  _
     XmlInclude(GetType(InventoryNumberBinSearchRowBasic)),  _
     XmlInclude(GetType(InventoryNumberSearchRowBasic)),  _
     XmlInclude(GetType(PricingGroupSearchRowBasic)),  _
     XmlInclude(GetType(CustomListSearchRowBasic)),  _
     XmlInclude(GetType(UnitsTypeSearchRowBasic)),  _
     XmlInclude(GetType(OriginatingLeadSearchRowBasic)),  _
     XmlInclude(GetType(WinLossReasonSearchRowBasic)),  _
     XmlInclude(GetType(VendorCategorySearchRowBasic)),  _
     XmlInclude(GetType(TermSearchRowBasic)),  _
     XmlInclude(GetType(SalesRoleSearchRowBasic)),  _
     XmlInclude(GetType(PriceLevelSearchRowBasic)),  _
     XmlInclude(GetType(PaymentMethodSearchRowBasic)),  _
     XmlInclude(GetType(PartnerCategorySearchRowBasic)),  _
     XmlInclude(GetType(NoteTypeSearchRowBasic)),  _
     XmlInclude(GetType(JobTypeSearchRowBasic)),  _
     XmlInclude(GetType(JobStatusSearchRowBasic)),  _
     XmlInclude(GetType(ExpenseCategorySearchRowBasic)),  _
     XmlInclude(GetType(CustomerStatusSearchRowBasic)),  _
     XmlInclude(GetType(CustomerCategorySearchRowBasic)),  _
     XmlInclude(GetType(ContactRoleSearchRowBasic)),  _
     XmlInclude(GetType(ContactCategorySearchRowBasic)),  _
     XmlInclude(GetType(AccountingPeriodSearchRowBasic)),  _
     XmlInclude(GetType(ProjectTaskAssignmentSearchRowBasic)),  _
     XmlInclude(GetType(ProjectTaskSearchRowBasic)),  _
     XmlInclude(GetType(BudgetSearchRowBasic)),  _
     XmlInclude(GetType(PromotionCodeSearchRowBasic)),  _
     XmlInclude(GetType(EntityGroupSearchRowBasic)),  _
     XmlInclude(GetType(CampaignSearchRowBasic)),  _
     XmlInclude(GetType(IssueSearchRowBasic)),  _
     XmlInclude(GetType(JobSearchRowBasic)),  _
     XmlInclude(GetType(FileSearchRowBasic)),  _
     XmlInclude(GetType(FolderSearchRowBasic)),  _
     XmlInclude(GetType(GiftCertificateSearchRowBasic)),  _
     XmlInclude(GetType(SubsidiarySearchRowBasic)),  _
     XmlInclude(GetType(TopicSearchRowBasic)),  _
     XmlInclude(GetType(SolutionSearchRowBasic)),  _
     XmlInclude(GetType(TimeBillSearchRowBasic)),  _
     XmlInclude(GetType(SiteCategorySearchRowBasic)),  _
     XmlInclude(GetType(VendorSearchRowBasic)),  _
     XmlInclude(GetType(PartnerSearchRowBasic)),  _
     XmlInclude(GetType(ItemSearchRowBasic)),  _
     XmlInclude(GetType(TransactionSearchRowBasic)),  _
     XmlInclude(GetType(ClassificationSearchRowBasic)),  _
     XmlInclude(GetType(LocationSearchRowBasic)),  _
     XmlInclude(GetType(DepartmentSearchRowBasic)),  _
     XmlInclude(GetType(BinSearchRowBasic)),  _
     XmlInclude(GetType(RevRecTemplateSearchRowBasic)),  _
     XmlInclude(GetType(RevRecScheduleSearchRowBasic)),  _
     XmlInclude(GetType(AccountSearchRowBasic)),  _
     XmlInclude(GetType(CustomRecordSearchRowBasic)),  _
     XmlInclude(GetType(NoteSearchRowBasic)),  _
     XmlInclude(GetType(MessageSearchRowBasic)),  _
     XmlInclude(GetType(SupportCaseSearchRowBasic)),  _
     XmlInclude(GetType(PhoneCallSearchRowBasic)),  _
     XmlInclude(GetType(EmployeeSearchRowBasic)),  _
     XmlInclude(GetType(OpportunitySearchRowBasic)),  _
     XmlInclude(GetType(TaskSearchRowBasic)),  _
     XmlInclude(GetType(CalendarEventSearchRowBasic)),  _
     XmlInclude(GetType(CustomerSearchRowBasic)),  _
     XmlInclude(GetType(ContactSearchRowBasic)),  _
     XmlInclude(GetType(EntitySearchRowBasic)),  _
     XmlInclude(GetType(InventoryDetailSearchRowBasic))>  _
    Public MustInherit Class SearchRowBasic
        Inherits SearchRow
    End Class
    
    ''' <summary>
    ''' Row shape declared in the common namespace, while the column types are declared in the core
    ''' namespace, so this row's child elements are qualified with the common namespace. Every
    ''' column is an array: a row can carry several values for one column, and a column absent from
    ''' a response stays Nothing.
    ''' </summary>
    <Serializable(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     DebuggerStepThrough(),  _
     DesignerCategory("code"),  _
     XmlType(Namespace:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Public Class PaymentOptionSearchRowBasic
        Inherits SearchRowBasic
        
        ''' <summary>
        ''' The XmlElement attribute on the matching property makes each array item a repeated
        ''' internalId element directly inside the row, with no wrapping element. A Nothing or empty
        ''' array writes no element.
        ''' </summary>
        Private internalIdField() As SearchColumnSelectField
        
        Private maskField() As SearchColumnStringField
        
        ''' <summary>
        ''' Uses the enum-select column type, whereas paymentMethod uses the plain select type; the
        ''' two element types serialize differently, so they are not interchangeable.
        ''' </summary>
        Private paymentInstrumentTypeField() As SearchColumnEnumSelectField
        
        Private paymentMethodField() As SearchColumnSelectField
        
        Private preserveOnFileField() As SearchColumnStringField
        
        ''' <summary>
        ''' XmlSerializer emits elements in declaration order, here internalId, mask,
        ''' paymentInstrumentType, paymentMethod, preserveOnFile. Reordering these properties
        ''' changes the XML that is produced.
        ''' </summary>
        <XmlElement("internalId")>  _
        Public Property internalId() As SearchColumnSelectField()
            Get
                Return Me.internalIdField
            End Get
            Set
                Me.internalIdField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Like every array property here, the getter hands back the stored array itself, so
        ''' changing its items changes this row.
        ''' </summary>
        <XmlElement("mask")>  _
        Public Property mask() As SearchColumnStringField()
            Get
                Return Me.maskField
            End Get
            Set
                Me.maskField = value
            End Set
        End Property
        
        <XmlElement("paymentInstrumentType")>  _
        Public Property paymentInstrumentType() As SearchColumnEnumSelectField()
            Get
                Return Me.paymentInstrumentTypeField
            End Get
            Set
                Me.paymentInstrumentTypeField = value
            End Set
        End Property
        
        <XmlElement("paymentMethod")>  _
        Public Property paymentMethod() As SearchColumnSelectField()
            Get
                Return Me.paymentMethodField
            End Get
            Set
                Me.paymentMethodField = value
            End Set
        End Property
        
        <XmlElement("preserveOnFile")>  _
        Public Property preserveOnFile() As SearchColumnStringField()
            Get
                Return Me.preserveOnFileField
            End Get
            Set
                Me.preserveOnFileField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Wider payment row. Its columns are a superset of those in PaymentOptionSearchRowBasic, with
    ''' card and token details added. Both classes derive directly from SearchRowBasic, so the
    ''' shared columns are declared again here rather than inherited.
    ''' </summary>
    <Serializable(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     DebuggerStepThrough(),  _
     DesignerCategory("code"),  _
     XmlType(Namespace:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Public Class PaymentInstrumentSearchRowBasic
        Inherits SearchRowBasic
        
        Private cardBrandField() As SearchColumnStringField
        
        ''' <summary>
        ''' The three date columns (cardExpDate, cardTokenCardExpDate, cardTokenExpDate) are
        ''' separate elements with separate arrays. Filling one does not fill the others.
        ''' </summary>
        Private cardExpDateField() As SearchColumnDateField
        
        Private cardLastFourDigitsField() As SearchColumnStringField
        
        Private cardTokenCardBrandField() As SearchColumnStringField
        
        Private cardTokenCardExpDateField() As SearchColumnDateField
        
        Private cardTokenExpDateField() As SearchColumnDateField
        
        Private cardTokenNameOnCardField() As SearchColumnStringField
        
        ''' <summary>
        ''' Backs the bracketed [default] property below.
        ''' </summary>
        Private defaultField() As SearchColumnStringField
        
        Private entityField() As SearchColumnSelectField
        
        Private generalTokenExpirationDateField() As SearchColumnDateField
        
        Private internalIdField() As SearchColumnSelectField
        
        Private isInactiveField() As SearchColumnStringField
        
        Private lastFourDigitsField() As SearchColumnStringField
        
        Private maskField() As SearchColumnStringField
        
        Private nameOnCardField() As SearchColumnStringField
        
        Private paymentInstrumentStateTypeField() As SearchColumnSelectField
        
        Private paymentInstrumentTypeField() As SearchColumnEnumSelectField
        
        Private paymentMethodField() As SearchColumnSelectField
        
        Private preserveOnFileField() As SearchColumnStringField
        
        ''' <summary>
        ''' Declaration order is alphabetical here, so written elements run from cardBrand through
        ''' preserveOnFile. For example, internalId comes after generalTokenExpirationDate, not
        ''' first as in PaymentOptionSearchRowBasic.
        ''' </summary>
        <XmlElement("cardBrand")>  _
        Public Property cardBrand() As SearchColumnStringField()
            Get
                Return Me.cardBrandField
            End Get
            Set
                Me.cardBrandField = value
            End Set
        End Property
        
        <XmlElement("cardExpDate")>  _
        Public Property cardExpDate() As SearchColumnDateField()
            Get
                Return Me.cardExpDateField
            End Get
            Set
                Me.cardExpDateField = value
            End Set
        End Property
        
        <XmlElement("cardLastFourDigits")>  _
        Public Property cardLastFourDigits() As SearchColumnStringField()
            Get
                Return Me.cardLastFourDigitsField
            End Get
            Set
                Me.cardLastFourDigitsField = value
            End Set
        End Property
        
        <XmlElement("cardTokenCardBrand")>  _
        Public Property cardTokenCardBrand() As SearchColumnStringField()
            Get
                Return Me.cardTokenCardBrandField
            End Get
            Set
                Me.cardTokenCardBrandField = value
            End Set
        End Property
        
        <XmlElement("cardTokenCardExpDate")>  _
        Public Property cardTokenCardExpDate() As SearchColumnDateField()
            Get
                Return Me.cardTokenCardExpDateField
            End Get
            Set
                Me.cardTokenCardExpDateField = value
            End Set
        End Property
        
        <XmlElement("cardTokenExpDate")>  _
        Public Property cardTokenExpDate() As SearchColumnDateField()
            Get
                Return Me.cardTokenExpDateField
            End Get
            Set
                Me.cardTokenExpDateField = value
            End Set
        End Property
        
        <XmlElement("cardTokenNameOnCard")>  _
        Public Property cardTokenNameOnCard() As SearchColumnStringField()
            Get
                Return Me.cardTokenNameOnCardField
            End Get
            Set
                Me.cardTokenNameOnCardField = value
            End Set
        End Property
        
        ''' <summary>
        ''' default is a Visual Basic keyword, so the property name must be bracketed. XmlElement
        ''' pins the XML element name to plain default, so the brackets never reach the wire.
        ''' </summary>
        <XmlElement("default")>  _
        Public Property [default]() As SearchColumnStringField()
            Get
                Return Me.defaultField
            End Get
            Set
                Me.defaultField = value
            End Set
        End Property
        
        <XmlElement("entity")>  _
        Public Property entity() As SearchColumnSelectField()
            Get
                Return Me.entityField
            End Get
            Set
                Me.entityField = value
            End Set
        End Property
        
        <XmlElement("generalTokenExpirationDate")>  _
        Public Property generalTokenExpirationDate() As SearchColumnDateField()
            Get
                Return Me.generalTokenExpirationDateField
            End Get
            Set
                Me.generalTokenExpirationDateField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Same element name and type as internalId in PaymentOptionSearchRowBasic, but the element
        ''' sits at a different position within this row's sequence.
        ''' </summary>
        <XmlElement("internalId")>  _
        Public Property internalId() As SearchColumnSelectField()
            Get
                Return Me.internalIdField
            End Get
            Set
                Me.internalIdField = value
            End Set
        End Property
        
        <XmlElement("isInactive")>  _
        Public Property isInactive() As SearchColumnStringField()
            Get
                Return Me.isInactiveField
            End Get
            Set
                Me.isInactiveField = value
            End Set
        End Property
        
        <XmlElement("lastFourDigits")>  _
        Public Property lastFourDigits() As SearchColumnStringField()
            Get
                Return Me.lastFourDigitsField
            End Get
            Set
                Me.lastFourDigitsField = value
            End Set
        End Property
        
        <XmlElement("mask")>  _
        Public Property mask() As SearchColumnStringField()
            Get
                Return Me.maskField
            End Get
            Set
                Me.maskField = value
            End Set
        End Property
        
        <XmlElement("nameOnCard")>  _
        Public Property nameOnCard() As SearchColumnStringField()
            Get
                Return Me.nameOnCardField
            End Get
            Set
                Me.nameOnCardField = value
            End Set
        End Property
        
        <XmlElement("paymentInstrumentStateType")>  _
        Public Property paymentInstrumentStateType() As SearchColumnSelectField()
            Get
                Return Me.paymentInstrumentStateTypeField
            End Get
            Set
                Me.paymentInstrumentStateTypeField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The enum-select type again, matching the same column in PaymentOptionSearchRowBasic.
        ''' </summary>
        <XmlElement("paymentInstrumentType")>  _
        Public Property paymentInstrumentType() As SearchColumnEnumSelectField()
            Get
                Return Me.paymentInstrumentTypeField
            End Get
            Set
                Me.paymentInstrumentTypeField = value
            End Set
        End Property
        
        <XmlElement("paymentMethod")>  _
        Public Property paymentMethod() As SearchColumnSelectField()
            Get
                Return Me.paymentMethodField
            End Get
            Set
                Me.paymentMethodField = value
            End Set
        End Property
        
        <XmlElement("preserveOnFile")>  _
        Public Property preserveOnFile() As SearchColumnStringField()
            Get
                Return Me.preserveOnFileField
            End Get
            Set
                Me.preserveOnFileField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Abstract base for custom-field columns. It has no Inherits clause, so its own three members
    ''' are the first content written inside each custom-field element. The XmlInclude list names
    ''' eight subclasses, so an element typed as this base can carry xsi:type and come back as the
    ''' right subclass. A subclass missing from the list is rejected by XmlSerializer when it is
    ''' held through this base.
    ''' </summary>
    <Serializable(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     DebuggerStepThrough(),  _
     DesignerCategory("code"),  _
     XmlType(Namespace:="urn:core_2023_2.platform.webservices.netsuite.com"),  _
     XmlInclude(GetType(SearchColumnMultiSelectCustomField)),  _
     XmlInclude(GetType(SearchColumnSelectCustomField)),  _
     XmlInclude(GetType(SearchColumnEnumMultiSelectCustomField)),  _
     XmlInclude(GetType(SearchColumnDateCustomField)),  _
     XmlInclude(GetType(SearchColumnDoubleCustomField)),  _
     XmlInclude(GetType(SearchColumnLongCustomField)),  _
     XmlInclude(GetType(SearchColumnStringCustomField)),  _
     XmlInclude(GetType(SearchColumnBooleanCustomField))>  _
    Public MustInherit Class SearchColumnCustomField
        
        ''' <summary>
        ''' customLabel has no XmlAttribute, so it is written as a child element, ahead of any
        ''' subclass's searchValue element.
        ''' </summary>
        Private customLabelField As String
        
        Private internalIdField As String
        
        Private scriptIdField As String
        
        Public Property customLabel() As String
            Get
                Return Me.customLabelField
            End Get
            Set
                Me.customLabelField = value
            End Set
        End Property
        
        ''' <summary>
        ''' internalId and scriptId are written as attributes on the custom field's own element. A
        ''' Nothing value omits the attribute instead of writing an empty one.
        ''' </summary>
        <XmlAttribute()>  _
        Public Property internalId() As String
            Get
                Return Me.internalIdField
            End Get
            Set
                Me.internalIdField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Nothing here requires either identifier to be set, and nothing checks that internalId
        ''' and scriptId agree when both are set.
        ''' </summary>
        <XmlAttribute()>  _
        Public Property scriptId() As String
            Get
                Return Me.scriptIdField
            End Get
            Set
                Me.scriptIdField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Multi-select custom field. Each ListOrRecordRef in the array becomes its own searchValue
    ''' element, so three selected entries produce three sibling searchValue elements after
    ''' customLabel.
    ''' </summary>
    <Serializable(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     DebuggerStepThrough(),  _
     DesignerCategory("code"),  _
     XmlType(Namespace:="urn:core_2023_2.platform.webservices.netsuite.com")>  _
    Public Class SearchColumnMultiSelectCustomField
        Inherits SearchColumnCustomField
        
        ''' <summary>
        ''' Stays Nothing when a response carries no searchValue elements, so readers should test
        ''' for Nothing before looping.
        ''' </summary>
        Private searchValueField() As ListOrRecordRef
        
        <XmlElement("searchValue")>  _
        Public Property searchValue() As ListOrRecordRef()
            Get
                Return Me.searchValueField
            End Get
            Set
                Me.searchValueField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Single-select counterpart: one ListOrRecordRef rather than an array. It needs no Specified
    ''' flag, because a Nothing reference already omits the element.
    ''' </summary>
    <Serializable(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     DebuggerStepThrough(),  _
     DesignerCategory("code"),  _
     XmlType(Namespace:="urn:core_2023_2.platform.webservices.netsuite.com")>  _
    Public Class SearchColumnSelectCustomField
        Inherits SearchColumnCustomField
        
        Private searchValueField As ListOrRecordRef
        
        Public Property searchValue() As ListOrRecordRef
            Get
                Return Me.searchValueField
            End Get
            Set
                Me.searchValueField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Holds plain strings instead of references. Each entry is written as a searchValue element
    ''' whose text is the string.
    ''' </summary>
    <Serializable(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     DebuggerStepThrough(),  _
     DesignerCategory("code"),  _
     XmlType(Namespace:="urn:core_2023_2.platform.webservices.netsuite.com")>  _
    Public Class SearchColumnEnumMultiSelectCustomField
        Inherits SearchColumnCustomField
        
        ''' <summary>
        ''' Each item maps to one searchValue element, in array order.
        ''' </summary>
        Private searchValueField() As String
        
        <XmlElement("searchValue")>  _
        Public Property searchValue() As String()
            Get
                Return Me.searchValueField
            End Get
            Set
                Me.searchValueField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Date is a value type whose default is DateTime.MinValue, so searchValueSpecified decides
    ''' whether searchValue is written. XmlSerializer writes a Date as xs:dateTime text.
    ''' </summary>
    <Serializable(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     DebuggerStepThrough(),  _
     DesignerCategory("code"),  _
     XmlType(Namespace:="urn:core_2023_2.platform.webservices.netsuite.com")>  _
    Public Class SearchColumnDateCustomField
        Inherits SearchColumnCustomField
        
        Private searchValueField As Date
        
        Private searchValueFieldSpecified As Boolean
        
        ''' <summary>
        ''' The Kind of the Date affects the written text: Utc values end in Z, Local values carry
        ''' an offset, and Unspecified values carry neither.
        ''' </summary>
        Public Property searchValue() As Date
            Get
                Return Me.searchValueField
            End Get
            Set
                Me.searchValueField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Without setting this flag, an assigned date is left out of the request exactly as if it
        ''' had never been set.
        ''' </summary>
        <XmlIgnoreAttribute()>  _
        Public Property searchValueSpecified() As Boolean
            Get
                Return Me.searchValueFieldSpecified
            End Get
            Set
                Me.searchValueFieldSpecified = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Double custom field. Its 0.0 default is why the Specified flag exists. The value is written
    ''' with invariant formatting, so 12.5 is written as 12.5 under any culture.
    ''' </summary>
    <Serializable(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     DebuggerStepThrough(),  _
     DesignerCategory("code"),  _
     XmlType(Namespace:="urn:core_2023_2.platform.webservices.netsuite.com")>  _
    Public Class SearchColumnDoubleCustomField
        Inherits SearchColumnCustomField
        
        Private searchValueField As Double
        
        Private searchValueFieldSpecified As Boolean
        
        ''' <summary>
        ''' A response element that was missing leaves this at 0.0, so check searchValueSpecified
        ''' before trusting the number.
        ''' </summary>
        Public Property searchValue() As Double
            Get
                Return Me.searchValueField
            End Get
            Set
                Me.searchValueField = value
            End Set
        End Property
        
        <XmlIgnoreAttribute()>  _
        Public Property searchValueSpecified() As Boolean
            Get
                Return Me.searchValueFieldSpecified
            End Get
            Set
                Me.searchValueFieldSpecified = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Mirrors SearchColumnLongField, but inherits SearchColumnCustomField, so the element carries
    ''' customLabel and the internalId and scriptId attributes in place of the SearchColumnField
    ''' members.
    ''' </summary>
    <Serializable(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     DebuggerStepThrough(),  _
     DesignerCategory("code"),  _
     XmlType(Namespace:="urn:core_2023_2.platform.webservices.netsuite.com")>  _
    Public Class SearchColumnLongCustomField
        Inherits SearchColumnCustomField
        
        Private searchValueField As Long
        
        Private searchValueFieldSpecified As Boolean
        
        ''' <summary>
        ''' The same zero-versus-absent ambiguity as SearchColumnLongField applies, resolved by
        ''' searchValueSpecified below.
        ''' </summary>
        Public Property searchValue() As Long
            Get
                Return Me.searchValueField
            End Get
            Set
                Me.searchValueField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Set True on read only when a searchValue element was present. On write, a False flag
        ''' drops even a non-zero value.
        ''' </summary>
        <XmlIgnoreAttribute()>  _
        Public Property searchValueSpecified() As Boolean
            Get
                Return Me.searchValueFieldSpecified
            End Get
            Set
                Me.searchValueFieldSpecified = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' String custom field with no Specified flag. A Nothing string omits the element, while an
    ''' empty string writes an empty searchValue element, so the two cases stay distinguishable on
    ''' the wire.
    ''' </summary>
    <Serializable(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     DebuggerStepThrough(),  _
     DesignerCategory("code"),  _
     XmlType(Namespace:="urn:core_2023_2.platform.webservices.netsuite.com")>  _
    Public Class SearchColumnStringCustomField
        Inherits SearchColumnCustomField
        
        Private searchValueField As String
        
        ''' <summary>
        ''' Returns Nothing after reading a response whose element was absent, and an empty string
        ''' when the element was present but empty.
        ''' </summary>
        Public Property searchValue() As String
            Get
                Return Me.searchValueField
            End Get
            Set
                Me.searchValueField = value
            End Set
        End Property
    End Class
    
End Namespace
