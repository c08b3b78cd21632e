' Holds the XML-serializable shapes of a paged search response and the column values its rows
' carry. SearchResult wraps a status, paging counters, a search identifier and either a list of
' records or a list of search rows; each row is a subclass of the abstract SearchRow, such as
' CouponCodeSearchRow, which groups its own columns with a set of joined columns. Every column
' group stores arrays of typed column objects derived from SearchColumnField, each holding one
' searchValue and an optional customLabel. XmlSerializer fills these objects through the property
' setters when reading and reads the getters when writing; no member does more than store or
' return its backing field. Value-type members come paired with a Specified flag that decides
' whether the value appears in the XML at all.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace com.netsuite.webservices
    
    ''' <summary>
    ''' Top-level result of a search call as read from or written to XML, with each property mapped
    ''' to a child element of the same name. The four Integer counters can never be Nothing, so each
    ''' relies on its Specified partner to tell a counter of 0 that was sent from one that was
    ''' absent. recordList and searchRowList are stored independently: both may be set, or both
    ''' Nothing, and the class does not choose between them.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0")>  _
    <System.SerializableAttribute()>  _
    <System.Diagnostics.DebuggerStepThroughAttribute()>  _
    <System.ComponentModel.DesignerCategoryAttribute("code")>  _
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com")>  _
    Public Class SearchResult
        
        Private statusField As Status
        
        ''' <summary>
        ''' Defaults to 0 until set or read. XmlSerializer writes this value only when
        ''' totalRecordsFieldSpecified is True, so a 0 here says nothing on its own about whether
        ''' the response carried the element.
        ''' </summary>
        Private totalRecordsField As Integer
        
        ''' <summary>
        ''' Companion flag for totalRecordsField. On read XmlSerializer sets it to True when a
        ''' totalRecords element is present, and on write the element is emitted only while it is
        ''' True. For example, totalRecords = 25 with this flag False produces no totalRecords
        ''' element at all.
        ''' </summary>
        Private totalRecordsFieldSpecified As Boolean
        
        ''' <summary>
        ''' Follows the same pairing as totalRecordsField: it is meaningful only together with
        ''' pageSizeFieldSpecified and holds 0 when unset.
        ''' </summary>
        Private pageSizeField As Integer
        
        ''' <summary>
        ''' Setting pageSize without also setting this flag to True leaves the page size out of the
        ''' written XML.
        ''' </summary>
        Private pageSizeFieldSpecified As Boolean
        
        ''' <summary>
        ''' No member here computes this from totalRecords and pageSize; each counter is stored
        ''' exactly as given.
        ''' </summary>
        Private totalPagesField As Integer
        
        Private totalPagesFieldSpecified As Boolean
        
        ''' <summary>
        ''' Stored with no range check, so a negative index or one past totalPages is kept
        ''' unchanged.
        ''' </summary>
        Private pageIndexField As Integer
        
        Private pageIndexFieldSpecified As Boolean
        
        ''' <summary>
        ''' A String, so it has no Specified partner. A Nothing value is left out when writing, and
        ''' an absent element on read leaves it Nothing.
        ''' </summary>
        Private searchIdField As String
        
        ''' <summary>
        ''' Serialized inside a recordList wrapper element with one record child per entry. Nothing
        ''' omits the wrapper entirely, while an empty array writes an empty wrapper. IsNullable
        ''' False on the item attribute means Nothing entries are skipped rather than written as nil
        ''' elements.
        ''' </summary>
        Private recordListField() As Record
        
        ''' <summary>
        ''' Each entry is written as a searchRow element whose xsi:type names its concrete class,
        ''' because SearchRow is MustInherit and cannot be created on read. The serializer maps that
        ''' xsi:type only to types listed in SearchRow's XmlInclude attributes. A row class missing
        ''' from that list makes writing a result that holds it throw, and an unknown xsi:type on
        ''' read fails the same way.
        ''' </summary>
        Private searchRowListField() As SearchRow
        
        '''<remarks/>
        Public Property status() As Status
            Get
                Return Me.statusField
            End Get
            Set
                ' Assigned as given; status has no Specified partner, so whatever is stored is
                ' what the writer sees.
                Me.statusField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property totalRecords() As Integer
            Get
                Return Me.totalRecordsField
            End Get
            Set
                ' Setting the count does not touch totalRecordsSpecified. A caller building a
                ' result to serialize must set both, in either order.
                Me.totalRecordsField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property totalRecordsSpecified() As Boolean
            Get
                ' Marked XmlIgnore so the flag itself never becomes an element; it only steers
                ' whether totalRecords is written.
                Return Me.totalRecordsFieldSpecified
            End Get
            Set
                ' Setting False after a read suppresses totalRecords on the next write, even
                ' though the stored number is kept.
                Me.totalRecordsFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property pageSize() As Integer
            Get
                Return Me.pageSizeField
            End Get
            Set
                ' As with totalRecords, assigning a page size leaves pageSizeSpecified unchanged.
                Me.pageSizeField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property pageSizeSpecified() As Boolean
            Get
                Return Me.pageSizeFieldSpecified
            End Get
            Set
                ' Clearing this after a read hides the page size on the next write, while pageSize
                ' keeps its number.
                Me.pageSizeFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property totalPages() As Integer
            Get
                Return Me.totalPagesField
            End Get
            Set
                ' No cross-check against pageIndex or totalRecords happens here; the counter is
                ' written as set.
                Me.totalPagesField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property totalPagesSpecified() As Boolean
            Get
                Return Me.totalPagesFieldSpecified
            End Get
            Set
                ' Must be True for totalPages to be written. It is not tied to pageSizeSpecified
                ' or totalRecordsSpecified, so a result can carry any mix of the four counters.
                Me.totalPagesFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property pageIndex() As Integer
            Get
                Return Me.pageIndexField
            End Get
            Set
                ' Any Integer is accepted, including 0 and negatives; for example, pageIndex = -1
                ' with pageIndexSpecified True is written as -1.
                Me.pageIndexField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property pageIndexSpecified() As Boolean
            Get
                Return Me.pageIndexFieldSpecified
            End Get
            Set
                ' Set True on read when pageIndex was present, and required to be True for
                ' pageIndex to be written.
                Me.pageIndexFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property searchId() As String
            Get
                Return Me.searchIdField
            End Get
            Set
                Me.searchIdField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlArrayItemAttribute("record", IsNullable:=false)>  _
        Public Property recordList() As Record()
            Get
                ' Hands back the stored array itself, so changing an element through the returned
                ' reference changes this result. Callers must test for Nothing before indexing or
                ' reading Length.
                Return Me.recordListField
            End Get
            Set
                ' Stores the caller's array reference without copying, so later changes the caller
                ' makes to that array show up in this result.
                Me.recordListField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlArrayItemAttribute("searchRow", IsNullable:=false)>  _
        Public Property searchRowList() As SearchRow()
            Get
                ' Shares the same behaviour as recordList: the array is returned by reference and
                ' is Nothing when the response held no searchRowList element.
                Return Me.searchRowListField
            End Get
            Set
                ' Any SearchRow subclass instance can be stored here, but writing succeeds only
                ' for classes known to the serializer through SearchRow's include list.
                Me.searchRowListField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0")>  _
    <System.SerializableAttribute()>  _
    <System.Diagnostics.DebuggerStepThroughAttribute()>  _
    <System.ComponentModel.DesignerCategoryAttribute("code")>  _
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com")>  _
    <System.Xml.Serialization.XmlIncludeAttribute(GetType(CouponCodeSearchRow)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(PromotionCodeSearchRow)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CampaignSearchRow)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CustomListSearchRow)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CustomRecordSearchRow)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(MerchandiseHierarchyNodeSearchRow)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(PaymentOptionSearchRow)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(PaymentInstrumentSearchRow)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(BomRevisionSearchRow)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(BomSearchRow)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(TaxTypeSearchRow)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(SalesTaxItemSearchRow)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(TaxGroupSearchRow)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ConsolidatedExchangeRateSearchRow)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CostCategorySearchRow)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(FairValuePriceSearchRow)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ItemAccountMappingSearchRow)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(GlobalAccountMappingSearchRow)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(BillingScheduleSearchRow)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ItemRevisionSearchRow)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CurrencyRateSearchRow)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CustomerMessageSearchRow)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(OtherNameCategorySearchRow)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(NexusSearchRow)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(RevRecTemplateSearchRow)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(RevRecScheduleSearchRow)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(InventoryNumberSearchRow)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(PricingGroupSearchRow)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(UnitsTypeSearchRow)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(WinLossReasonSearchRow)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(VendorCategorySearchRow)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(TermSearchRow)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(SalesRoleSearchRow)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(PriceLevelSearchRow)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(PaymentMethodSearchRow)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(PartnerCategorySearchRow)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(NoteTypeSearchRow)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ExpenseCategorySearchRow)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CustomerCategorySearchRow)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ContactRoleSearchRow)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ContactCategorySearchRow)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(AccountingPeriodSearchRow)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(GiftCertificateSearchRow)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(SubsidiarySearchRow)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(BinSearchRow)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ItemSearchRow)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(LocationSearchRow)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ClassificationSearchRow)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(DepartmentSearchRow)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(AccountSearchRow)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(BudgetSearchRow)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(PaycheckSearchRow)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(TimeSheetSearchRow)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(TimeEntrySearchRow)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(TimeBillSearchRow)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(MessageSearchRow)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(NoteSearchRow)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(SiteCategorySearchRow)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(FolderSearchRow)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(FileSearchRow)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(IssueSearchRow)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(TopicSearchRow)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(SolutionSearchRow)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(SupportCaseSearchRow)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(UsageSearchRow)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(AccountingTransactionSearchRow)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(TransactionSearchRow)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(OpportunitySearchRow)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ChargeSearchRow)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ManufacturingOperationTaskSearchRow)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ManufacturingRoutingSearchRow)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ManufacturingCostTemplateSearchRow)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(VendorSubsidiaryRelationshipSearchRow)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CustomerSubsidiaryRelationshipSearchRow)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(BillingAccountSearchRow)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(OriginatingLeadSearchRow)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(JobTypeSearchRow)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(JobStatusSearchRow)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CustomerStatusSearchRow)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(JobSearchRow)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(EntityGroupSearchRow)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(VendorSearchRow)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(PartnerSearchRow)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CustomerSearchRow)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ContactSearchRow)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(InboundShipmentSearchRow)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(HcmJobSearchRow)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(PayrollItemSearchRow)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(EmployeeSearchRow)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ItemSupplyPlanSearchRow)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ItemDemandPlanSearchRow)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ResourceAllocationSearchRow)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ProjectTaskSearchRow)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(PhoneCallSearchRow)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(TaskSearchRow)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CalendarEventSearchRow)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(SearchRowBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(PaymentOptionSearchRowBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(PaymentInstrumentSearchRowBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(InstallmentSearchRowBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(VendorSubsidiaryRelationshipSearchRowBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CustomerSubsidiaryRelationshipSearchRowBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(MerchandiseHierarchyNodeSearchRowBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(EntityTaxRegistrationSearchRowBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(MseSubsidiarySearchRowBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(AssemblyItemBomSearchRowBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(InboundShipmentSearchRowBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(BomRevisionComponentSearchRowBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(BomRevisionSearchRowBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(BomSearchRowBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(HcmJobSearchRowBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(PaycheckSearchRowBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(TaxTypeSearchRowBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(SalesTaxItemSearchRowBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(TaxGroupSearchRowBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(TaxDetailSearchRowBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ConsolidatedExchangeRateSearchRowBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CostCategorySearchRowBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(UsageSearchRowBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(FairValuePriceSearchRowBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(BillingAccountSearchRowBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(AddressSearchRowBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(AccountingTransactionSearchRowBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(TimeSheetSearchRowBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(TimeEntrySearchRowBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ItemAccountMappingSearchRowBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(GlobalAccountMappingSearchRowBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(BillingScheduleSearchRowBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ChargeSearchRowBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ResourceAllocationSearchRowBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ManufacturingOperationTaskSearchRowBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ManufacturingRoutingSearchRowBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ManufacturingCostTemplateSearchRowBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(PayrollItemSearchRowBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CouponCodeSearchRowBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ItemRevisionSearchRowBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CurrencyRateSearchRowBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ItemSupplyPlanSearchRowBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ItemDemandPlanSearchRowBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CustomerMessageSearchRowBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(OtherNameCategorySearchRowBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(NexusSearchRowBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(PricingSearchRowBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ItemBinNumberSearchRowBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(InventoryNumberBinSearchRowBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(InventoryNumberSearchRowBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(PricingGroupSearchRowBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CustomListSearchRowBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(UnitsTypeSearchRowBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(OriginatingLeadSearchRowBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(WinLossReasonSearchRowBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(VendorCategorySearchRowBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(TermSearchRowBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(SalesRoleSearchRowBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(PriceLevelSearchRowBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(PaymentMethodSearchRowBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(PartnerCategorySearchRowBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(NoteTypeSearchRowBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(JobTypeSearchRowBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(JobStatusSearchRowBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ExpenseCategorySearchRowBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CustomerStatusSearchRowBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CustomerCategorySearchRowBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ContactRoleSearchRowBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ContactCategorySearchRowBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(AccountingPeriodSearchRowBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ProjectTaskAssignmentSearchRowBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ProjectTaskSearchRowBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(BudgetSearchRowBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(PromotionCodeSearchRowBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(EntityGroupSearchRowBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CampaignSearchRowBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(IssueSearchRowBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(JobSearchRowBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(FileSearchRowBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(FolderSearchRowBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(GiftCertificateSearchRowBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(SubsidiarySearchRowBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(TopicSearchRowBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(SolutionSearchRowBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(TimeBillSearchRowBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(SiteCategorySearchRowBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(VendorSearchRowBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(PartnerSearchRowBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ItemSearchRowBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(TransactionSearchRowBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ClassificationSearchRowBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(LocationSearchRowBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(DepartmentSearchRowBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(BinSearchRowBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(RevRecTemplateSearchRowBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(RevRecScheduleSearchRowBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(AccountSearchRowBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CustomRecordSearchRowBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(NoteSearchRowBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(MessageSearchRowBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(SupportCaseSearchRowBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(PhoneCallSearchRowBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(EmployeeSearchRowBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(OpportunitySearchRowBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(TaskSearchRowBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CalendarEventSearchRowBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CustomerSearchRowBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ContactSearchRowBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(EntitySearchRowBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(InventoryDetailSearchRowBasic))>  _
    Public MustInherit Class SearchRow
        
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0")>  _
    <System.SerializableAttribute()>  _
    <System.Diagnostics.DebuggerStepThroughAttribute()>  _
    <System.ComponentModel.DesignerCategoryAttribute("code")>  _
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:marketing_2023_2.lists.webservices.netsuite.com")>  _
    Public Class CouponCodeSearchRow
        Inherits SearchRow
        
        ''' <summary>
        ''' Holds the columns of the row itself, typed as CouponCodeSearchRowBasic. It is Nothing
        ''' when the row carried no basic element and is then omitted on write. This class lives in
        ''' a different XML namespace from SearchRow, so the xsi:type written for it uses the
        ''' namespace on its own XmlType attribute.
        ''' </summary>
        Private basicField As CouponCodeSearchRowBasic
        
        ''' <summary>
        ''' Holds columns typed as EmployeeSearchRowBasic rather than the row's own column type. It
        ''' is independent of basicField, so either, both or neither may be Nothing.
        ''' </summary>
        Private userJoinField As EmployeeSearchRowBasic
        
        '''<remarks/>
        Public Property basic() As CouponCodeSearchRowBasic
            Get
                ' Returned by reference. Reading row.basic.code(0) needs both basic and code
                ' checked for Nothing first, or a NullReferenceException follows.
                Return Me.basicField
            End Get
            Set
                Me.basicField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property userJoin() As EmployeeSearchRowBasic
            Get
                ' The same Nothing checks apply before reading any column array inside this joined
                ' group.
                Return Me.userJoinField
            End Get
            Set
                Me.userJoinField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0")>  _
    <System.SerializableAttribute()>  _
    <System.Diagnostics.DebuggerStepThroughAttribute()>  _
    <System.ComponentModel.DesignerCategoryAttribute("code")>  _
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Public Class CouponCodeSearchRowBasic
        Inherits SearchRowBasic
        
        ''' <summary>
        ''' Each XmlElement-attributed array in this class is written flat, as repeated sibling
        ''' elements with no wrapper. An array of two string columns becomes two code elements
        ''' directly under the basic element, and reading two code elements yields an array of
        ''' length 2. A missing element leaves the field Nothing, not an empty array.
        ''' </summary>
        Private codeField() As SearchColumnStringField
        
        ''' <summary>
        ''' Each SearchColumnDateField entry carries its own searchValueSpecified flag, so one date
        ''' column in the array can be written with a value while another carries only its
        ''' customLabel. An entry with neither set still produces an empty dateSent element.
        ''' </summary>
        Private dateSentField() As SearchColumnDateField
        
        ''' <summary>
        ''' Select columns are typed with a RecordRef searchValue rather than a String, so
        ''' externalId entries are not read as text.
        ''' </summary>
        Private externalIdField() As SearchColumnSelectField
        
        Private idField() As SearchColumnLongField
        
        ''' <summary>
        ''' Shares the SearchColumnSelectField type with externalIdField. The two arrays are stored
        ''' and written separately, so only the element name tells them apart in the XML.
        ''' </summary>
        Private internalIdField() As SearchColumnSelectField
        
        ''' <summary>
        ''' A string column, so each promotion entry is plain text; this class performs no lookup
        ''' from that text.
        ''' </summary>
        Private promotionField() As SearchColumnStringField
        
        ''' <summary>
        ''' Has the same shape as codeField. An entry with a Nothing searchValue still appears as an
        ''' element, carrying at most a customLabel.
        ''' </summary>
        Private recipientField() As SearchColumnStringField
        
        ''' <summary>
        ''' Typed as SearchColumnLongField, which SearchColumnField's include list names as a known
        ''' column type; values are stored as received with no range check.
        ''' </summary>
        Private useCountField() As SearchColumnLongField
        
        ''' <summary>
        ''' As with the other columns, an absent used element leaves this Nothing, which is distinct
        ''' from an array holding a False value.
        ''' </summary>
        Private usedField() As SearchColumnBooleanField
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("code")>  _
        Public Property code() As SearchColumnStringField()
            Get
                ' Returns the live array, so replacing an entry through it changes what the next
                ' serialization writes.
                Return Me.codeField
            End Get
            Set
                ' The array reference is kept as given. Assigning an empty array writes no code
                ' elements, so after a round trip through XML the property reads back as Nothing.
                Me.codeField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("dateSent")>  _
        Public Property dateSent() As SearchColumnDateField()
            Get
                Return Me.dateSentField
            End Get
            Set
                Me.dateSentField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("externalId")>  _
        Public Property externalId() As SearchColumnSelectField()
            Get
                Return Me.externalIdField
            End Get
            Set
                Me.externalIdField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("id")>  _
        Public Property id() As SearchColumnLongField()
            Get
                Return Me.idField
            End Get
            Set
                Me.idField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("internalId")>  _
        Public Property internalId() As SearchColumnSelectField()
            Get
                ' The internalId and externalId arrays may be present together, absent together,
                ' or one without the other; nothing here links their lengths.
                Return Me.internalIdField
            End Get
            Set
                Me.internalIdField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("promotion")>  _
        Public Property promotion() As SearchColumnStringField()
            Get
                Return Me.promotionField
            End Get
            Set
                Me.promotionField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("recipient")>  _
        Public Property recipient() As SearchColumnStringField()
            Get
                Return Me.recipientField
            End Get
            Set
                ' Arrays of any length are accepted; a two-entry array writes two recipient
                ' elements in array order.
                Me.recipientField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("useCount")>  _
        Public Property useCount() As SearchColumnLongField()
            Get
                Return Me.useCountField
            End Get
            Set
                Me.useCountField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("used")>  _
        Public Property used() As SearchColumnBooleanField()
            Get
                Return Me.usedField
            End Get
            Set
                ' Assigning Nothing clears the column, so no used elements are written.
                Me.usedField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0")>  _
    <System.SerializableAttribute()>  _
    <System.Diagnostics.DebuggerStepThroughAttribute()>  _
    <System.ComponentModel.DesignerCategoryAttribute("code")>  _
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com")>  _
    Public Class SearchColumnStringField
        Inherits SearchColumnField
        
        ''' <summary>
        ''' Nothing here means the column has no value: the searchValue element is omitted on write,
        ''' and an absent element on read leaves it Nothing.
        ''' </summary>
        Private searchValueField As String
        
        '''<remarks/>
        Public Property searchValue() As String
            Get
                ' The string is handed back unchanged. The inherited customLabel is a separate
                ' element and does not affect it.
                Return Me.searchValueField
            End Get
            Set
                ' Assigning Nothing drops the searchValue element on the next write and leaves the
                ' inherited customLabel untouched.
                Me.searchValueField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0")>  _
    <System.SerializableAttribute()>  _
    <System.Diagnostics.DebuggerStepThroughAttribute()>  _
    <System.ComponentModel.DesignerCategoryAttribute("code")>  _
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com")>  _
    <System.Xml.Serialization.XmlIncludeAttribute(GetType(SearchColumnSelectField)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(SearchColumnEnumSelectField)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(SearchColumnDateField)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(SearchColumnDoubleField)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(SearchColumnTextNumberField)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(SearchColumnLongField)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(SearchColumnStringField)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(SearchColumnBooleanField))>  _
    Public MustInherit Class SearchColumnField
        
        ''' <summary>
        ''' Because SearchColumnField is MustInherit, a member declared with this base type can only
        ''' be filled from XML with an xsi:type naming one of the subclasses in its XmlInclude list.
        ''' Members declared with a concrete column type, as in CouponCodeSearchRowBasic, need no
        ''' xsi:type. The label is stored for every column type and is written only when not
        ''' Nothing.
        ''' </summary>
        Private customLabelField As String
        
        '''<remarks/>
        Public Property customLabel() As String
            Get
                ' Independent of searchValue, so a column may carry a label with no value or a
                ' value with no label.
                Return Me.customLabelField
            End Get
            Set
                Me.customLabelField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0")>  _
    <System.SerializableAttribute()>  _
    <System.Diagnostics.DebuggerStepThroughAttribute()>  _
    <System.ComponentModel.DesignerCategoryAttribute("code")>  _
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com")>  _
    Public Class SearchColumnSelectField
        Inherits SearchColumnField
        
        ''' <summary>
        ''' Holds the selected value as a RecordRef rather than a String, unlike
        ''' SearchColumnEnumSelectField, whose value is plain text.
        ''' </summary>
        Private searchValueField As RecordRef
        
        '''<remarks/>
        Public Property searchValue() As RecordRef
            Get
                Return Me.searchValueField
            End Get
            Set
                Me.searchValueField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0")>  _
    <System.SerializableAttribute()>  _
    <System.Diagnostics.DebuggerStepThroughAttribute()>  _
    <System.ComponentModel.DesignerCategoryAttribute("code")>  _
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com")>  _
    Public Class SearchColumnEnumSelectField
        Inherits SearchColumnField
        
        ''' <summary>
        ''' Kept as a String, not a VB Enum, so any text read from XML is accepted as is. A value
        ''' outside the expected set is stored without error and must be checked by the caller if it
        ''' matters.
        ''' </summary>
        Private searchValueField As String
        
        '''<remarks/>
        Public Property searchValue() As String
            Get
                Return Me.searchValueField
            End Get
            Set
                ' Accepts any string, with no check against a list of allowed values.
                Me.searchValueField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0")>  _
    <System.SerializableAttribute()>  _
    <System.Diagnostics.DebuggerStepThroughAttribute()>  _
    <System.ComponentModel.DesignerCategoryAttribute("code")>  _
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com")>  _
    Public Class SearchColumnDateField
        Inherits SearchColumnField
        
        ''' <summary>
        ''' Date is a value type, so this is never Nothing and holds Date.MinValue until set.
        ''' XmlSerializer writes it only when searchValueFieldSpecified is True.
        ''' </summary>
        Private searchValueField As Date
        
        ''' <summary>
        ''' Set True by XmlSerializer when a searchValue element is read. Assigning searchValue in
        ''' code does not set it, so a value assigned without this flag is left out of the written
        ''' XML.
        ''' </summary>
        Private searchValueFieldSpecified As Boolean
        
        '''<remarks/>
        Public Property searchValue() As Date
            Get
                ' Callers should check searchValueSpecified first, since an absent value reads
                ' back as Date.MinValue rather than failing.
                Return Me.searchValueField
            End Get
            Set
                ' Assigning a date does not change searchValueSpecified, so set both when
                ' preparing a column for output.
                Me.searchValueField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property searchValueSpecified() As Boolean
            Get
                ' XmlIgnore keeps the flag itself out of the XML; it only controls whether
                ' searchValue is emitted.
                Return Me.searchValueFieldSpecified
            End Get
            Set
                ' Assigning False after a read hides the date from the next write, while
                ' searchValue keeps it.
                Me.searchValueFieldSpecified = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0")>  _
    <System.SerializableAttribute()>  _
    <System.Diagnostics.DebuggerStepThroughAttribute()>  _
    <System.ComponentModel.DesignerCategoryAttribute("code")>  _
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com")>  _
    Public Class SearchColumnDoubleField
        Inherits SearchColumnField
        
        ''' <summary>
        ''' Double defaults to 0, so without searchValueFieldSpecified a real 0 and a missing value
        ''' look the same. Reading a searchValue element of 0 gives 0 with the flag True, while a
        ''' column with no searchValue element gives 0 with the flag False.
        ''' </summary>
        Private searchValueField As Double
        
        ''' <summary>
        ''' Plays the same role as in SearchColumnDateField: the value is written only when this is
        ''' True, and it is set True on read when the element is present.
        ''' </summary>
        Private searchValueFieldSpecified As Boolean
        
        '''<remarks/>
        Public Property searchValue() As Double
            Get
                Return Me.searchValueField
            End Get
            Set
                ' NaN and the infinities are valid Double values here and are written as NaN, INF
                ' or -INF text when the flag is True.
                Me.searchValueField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property searchValueSpecified() As Boolean
            Get
                Return Me.searchValueFieldSpecified
            End Get
            Set
                ' Clearing this flag hides the stored number from the next write without erasing
                ' it.
                Me.searchValueFieldSpecified = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0")>  _
    <System.SerializableAttribute()>  _
    <System.Diagnostics.DebuggerStepThroughAttribute()>  _
    <System.ComponentModel.DesignerCategoryAttribute("code")>  _
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com")>  _
    Public Class SearchColumnTextNumberField
        Inherits SearchColumnField
        
        ''' <summary>
        ''' The value is kept as a String and never parsed, so text such as "007" keeps its leading
        ''' zeros, and non-numeric text is accepted without error.
        ''' </summary>
        Private searchValueField As String
        
        '''<remarks/>
        Public Property searchValue() As String
            Get
                ' Returned exactly as stored. Converting it to a number is left to the caller, who
                ' must handle text that does not parse.
                Return Me.searchValueField
            End Get
            Set
                ' No validation happens on assignment, and a Nothing value removes the searchValue
                ' element from the written XML.
                Me.searchValueField = value
            End Set
        End Property
    End Class
End Namespace
