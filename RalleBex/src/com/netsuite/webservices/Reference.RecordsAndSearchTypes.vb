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
     System.Xml.Serialization.XmlIncludeAttribute(GetType(Address)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(AssemblyBuild)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(BillingAccount)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(Bin)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(BinTransfer)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(BinWorksheet)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(BomRevision)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CampaignAudience)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CampaignCategory)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CampaignChannel)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CampaignFamily)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CampaignOffer)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CampaignResponse)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CampaignSearchEngine)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CampaignSubscription)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CampaignVertical)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(Check)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(Classification)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(Contact)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ContactCategory)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ContactRole)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CouponCode)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CreditMemo)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CustomFieldType)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CustomPurchase)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CustomRecord)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CustomRecordCustomField)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(Customer)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CustomerCategory)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CustomerDeposit)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CustomerMessage)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CustomerSubsidiaryRelationship)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(Department)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(DescriptionItem)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(Employee)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(File)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(Folder)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(GeneralToken)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(HcmJob)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(InboundShipment)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(InterCompanyTransferOrder)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(InventoryAdjustment)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(InventoryDetail)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(InventoryItem)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(InventoryNumber)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(InventoryTransfer)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(Invoice)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ItemDemandPlan)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ItemFulfillment)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ItemGroup)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ItemReceipt)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ItemSupplyPlan)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(JobStatus)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(KitItem)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(LandedCost)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(LeadSource)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ManufacturingCostTemplate)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ManufacturingOperationTask)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ManufacturingRouting)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(MarkupItem)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(MerchandiseHierarchyNode)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(Message)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(Nexus)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(NonInventoryPurchaseItem)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(NonInventoryResaleItem)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(NonInventorySaleItem)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(Note)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(NoteType)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(OtherChargeResaleItem)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(OtherChargeSaleItem)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(OtherCustomField)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(OtherNameCategory)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(PaymentCard)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(PaymentCardToken)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(PaymentItem)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(PaymentMethod)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(PriceLevel)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(PromotionCode)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(PurchaseOrder)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ResourceAllocation)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ReturnAuthorization)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(SalesOrder)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(SalesRole)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(SalesTaxItem)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(SerializedInventoryItem)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ServicePurchaseItem)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ServiceResaleItem)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ServiceSaleItem)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(SiteCategory)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(SubtotalItem)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(TaxGroup)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(TaxType)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(Term)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(Topic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(UnitsType)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(Vendor)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(VendorBill)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(VendorReturnAuthorization)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(VendorSubsidiaryRelationship)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(WinLossReason)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(WorkOrderClose)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(WorkOrderCompletion)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(WorkOrderIssue)),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public MustInherit Class Record
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(AccountSearch)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(AccountSearchAdvanced)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(AccountSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(AccountingPeriodSearch)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(AccountingPeriodSearchAdvanced)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(AccountingPeriodSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(AddressSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(BillingAccountSearch)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(BillingAccountSearchAdvanced)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(BillingAccountSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(BillingScheduleSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(BinSearch)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(BinSearchAdvanced)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(BinSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(BudgetSearch)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(BudgetSearchAdvanced)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(BudgetSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CalendarEventSearch)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CalendarEventSearchAdvanced)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ClassificationSearch)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ClassificationSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ContactCategorySearch)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ContactCategorySearchAdvanced)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ContactCategorySearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ContactRoleSearch)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ContactRoleSearchAdvanced)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ContactRoleSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ContactSearchAdvanced)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ContactSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CurrencyRateSearch)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CurrencyRateSearchAdvanced)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CurrencyRateSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CustomListSearch)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CustomListSearchAdvanced)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CustomListSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CustomRecordSearch)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CustomRecordSearchAdvanced)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CustomRecordSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CustomerCategorySearch)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CustomerCategorySearchAdvanced)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CustomerCategorySearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CustomerMessageSearch)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CustomerMessageSearchAdvanced)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CustomerMessageSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CustomerSearch)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CustomerSearchAdvanced)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CustomerSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CustomerSubsidiaryRelationshipSearch)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CustomerSubsidiaryRelationshipSearchAdvanced)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CustomerSubsidiaryRelationshipSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(DepartmentSearch)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(DepartmentSearchAdvanced)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(DepartmentSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(EmployeeSearchAdvanced)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(EmployeeSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(EntityGroupSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(EntitySearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ExpenseCategorySearch)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ExpenseCategorySearchAdvanced)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ExpenseCategorySearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(FileSearch)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(FileSearchAdvanced)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(FileSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(FolderSearch)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(FolderSearchAdvanced)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(FolderSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(GiftCertificateSearch)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(GiftCertificateSearchAdvanced)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(GiftCertificateSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(GroupMemberSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(InboundShipmentSearchAdvanced)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(InboundShipmentSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(InventoryNumberSearch)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(InventoryNumberSearchAdvanced)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(InventoryNumberSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(IssueSearch)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(IssueSearchAdvanced)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(IssueSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ItemRevisionSearch)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ItemRevisionSearchAdvanced)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ItemRevisionSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ItemSearch)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ItemSearchAdvanced)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ItemSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(JobSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(JobStatusSearch)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(JobStatusSearchAdvanced)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(JobStatusSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(JobTypeSearch)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(JobTypeSearchAdvanced)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(JobTypeSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ManufacturingCostTemplateSearch)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ManufacturingCostTemplateSearchAdvanced)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ManufacturingCostTemplateSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ManufacturingRoutingSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(MerchandiseHierarchyNodeSearch)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(MerchandiseHierarchyNodeSearchAdvanced)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(MerchandiseHierarchyNodeSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(MessageSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(NexusSearch)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(NexusSearchAdvanced)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(NexusSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(NoteSearchAdvanced)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(NoteSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(NoteTypeSearch)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(NoteTypeSearchAdvanced)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(NoteTypeSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(OpportunitySearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(OriginatingLeadSearch)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(OriginatingLeadSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(OtherNameCategorySearch)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(OtherNameCategorySearchAdvanced)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(OtherNameCategorySearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(PartnerCategorySearch)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(PartnerCategorySearchAdvanced)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(PartnerCategorySearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(PaycheckSearch)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(PaycheckSearchAdvanced)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(PaycheckSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(PaymentInstrumentSearch)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(PaymentInstrumentSearchAdvanced)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(PaymentInstrumentSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(PaymentMethodSearch)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(PaymentMethodSearchAdvanced)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(PaymentMethodSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(PaymentOptionSearch)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(PaymentOptionSearchAdvanced)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(PaymentOptionSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(PayrollItemSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(PhoneCallSearch)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(PhoneCallSearchAdvanced)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(PhoneCallSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(PriceLevelSearch)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(PriceLevelSearchAdvanced)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(PriceLevelSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(PricingGroupSearch)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(PricingGroupSearchAdvanced)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(PricingGroupSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(RevRecScheduleSearch)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(RevRecScheduleSearchAdvanced)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(RevRecScheduleSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(RevRecTemplateSearch)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(RevRecTemplateSearchAdvanced)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(RevRecTemplateSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(SalesRoleSearch)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(SalesRoleSearchAdvanced)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(SalesRoleSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(SalesTaxItemSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(SearchRecordBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(SiteCategorySearch)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(SiteCategorySearchAdvanced)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(SiteCategorySearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(SolutionSearch)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(SolutionSearchAdvanced)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(SolutionSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(SubsidiarySearch)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(SubsidiarySearchAdvanced)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(SubsidiarySearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(SupportCaseSearch)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(SupportCaseSearchAdvanced)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(SupportCaseSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(TaskSearch)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(TaskSearchAdvanced)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(TaskSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(TaxGroupSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(TermSearch)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(TermSearchAdvanced)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(TermSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(TimeBillSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(TimeEntrySearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(TimeSheetSearch)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(TimeSheetSearchAdvanced)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(TimeSheetSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(TopicSearch)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(TopicSearchAdvanced)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(TopicSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(TransactionSearch)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(TransactionSearchAdvanced)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(TransactionSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(UnitsTypeSearch)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(UnitsTypeSearchAdvanced)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(UnitsTypeSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(VendorCategorySearch)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(VendorCategorySearchAdvanced)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(VendorCategorySearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(VendorSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(VendorSubsidiaryRelationshipSearch)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(VendorSubsidiaryRelationshipSearchAdvanced)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(VendorSubsidiaryRelationshipSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(WinLossReasonSearch)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(WinLossReasonSearchAdvanced)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(WinLossReasonSearchBasic)),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public MustInherit Class SearchRecord
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(AccountSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(AccountingPeriodSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(AddressSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(BillingAccountSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(BillingScheduleSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(BinSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(BudgetSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ClassificationSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ContactCategorySearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ContactRoleSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ContactSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CurrencyRateSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CustomListSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CustomRecordSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CustomerCategorySearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CustomerMessageSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CustomerSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CustomerSubsidiaryRelationshipSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(DepartmentSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(EmployeeSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(EntityGroupSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(EntitySearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ExpenseCategorySearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(FileSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(FolderSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(GiftCertificateSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(GroupMemberSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(InboundShipmentSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(InventoryNumberSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(IssueSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ItemRevisionSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ItemSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(JobSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(JobStatusSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(JobTypeSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ManufacturingCostTemplateSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ManufacturingRoutingSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(MerchandiseHierarchyNodeSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(MessageSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(NexusSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(NoteSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(NoteTypeSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(OpportunitySearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(OriginatingLeadSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(OtherNameCategorySearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(PartnerCategorySearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(PaycheckSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(PaymentInstrumentSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(PaymentMethodSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(PaymentOptionSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(PayrollItemSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(PhoneCallSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(PriceLevelSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(PricingGroupSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(RevRecScheduleSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(RevRecTemplateSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(SalesRoleSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(SalesTaxItemSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(SiteCategorySearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(SolutionSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(SubsidiarySearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(SupportCaseSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(TaskSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(TaxGroupSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(TermSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(TimeBillSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(TimeEntrySearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(TimeSheetSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(TopicSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(TransactionSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(UnitsTypeSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(VendorCategorySearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(VendorSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(VendorSubsidiaryRelationshipSearchBasic)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(WinLossReasonSearchBasic)),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public MustInherit Class SearchRecordBasic
        Inherits SearchRecord
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(BooleanCustomFieldRef)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(DateCustomFieldRef)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(DoubleCustomFieldRef)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(LongCustomFieldRef)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(MultiSelectCustomFieldRef)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(SelectCustomFieldRef)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(StringCustomFieldRef)),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public MustInherit Class CustomFieldRef
        
        Private internalIdField As String
        Private scriptIdField As String
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property internalId() As String
            Get
                Return Me.internalIdField
            End Get
            Set
                Me.internalIdField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property scriptId() As String
            Get
                Return Me.scriptIdField
            End Get
            Set
                Me.scriptIdField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(SearchBooleanCustomField)),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public MustInherit Class SearchCustomField
        
        Private internalIdField As String
        Private scriptIdField As String
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property internalId() As String
            Get
                Return Me.internalIdField
            End Get
            Set
                Me.internalIdField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property scriptId() As String
            Get
                Return Me.scriptIdField
            End Get
            Set
                Me.scriptIdField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CustomRecordCustomField)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(OtherCustomField)),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:customization_2023_2.setup.webservices.netsuite.com")>  _
    Partial Public MustInherit Class CustomFieldType
        Inherits Record
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class ListOrRecordRef
        
        Private nameField As String
        Private internalIdField As String
        Private externalIdField As String
        Private typeIdField As String
        
        Public Property name() As String
            Get
                Return Me.nameField
            End Get
            Set
                Me.nameField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property internalId() As String
            Get
                Return Me.internalIdField
            End Get
            Set
                Me.internalIdField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property externalId() As String
            Get
                Return Me.externalIdField
            End Get
            Set
                Me.externalIdField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property typeId() As String
            Get
                Return Me.typeIdField
            End Get
            Set
                Me.typeIdField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class SearchBooleanField
        
        Private searchValueField As Boolean
        Private searchValueFieldSpecified As Boolean
        
        Public Property searchValue() As Boolean
            Get
                Return Me.searchValueField
            End Get
            Set
                Me.searchValueField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property searchValueSpecified() As Boolean
            Get
                Return Me.searchValueFieldSpecified
            End Get
            Set
                Me.searchValueFieldSpecified = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class SearchLongField
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class SearchDoubleField
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class SearchMultiSelectField
        
        Private searchValueField() As RecordRef
        Private operatorField As SearchMultiSelectFieldOperator
        Private operatorFieldSpecified As Boolean
        
        <System.Xml.Serialization.XmlElementAttribute("searchValue")>  _
        Public Property searchValue() As RecordRef()
            Get
                Return Me.searchValueField
            End Get
            Set
                Me.searchValueField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property [operator]() As SearchMultiSelectFieldOperator
            Get
                Return Me.operatorField
            End Get
            Set
                Me.operatorField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property operatorSpecified() As Boolean
            Get
                Return Me.operatorFieldSpecified
            End Get
            Set
                Me.operatorFieldSpecified = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class SearchBooleanCustomField
        Inherits SearchCustomField
        
        Private searchValueField As Boolean
        Private searchValueFieldSpecified As Boolean
        
        Public Property searchValue() As Boolean
            Get
                Return Me.searchValueField
            End Get
            Set
                Me.searchValueField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property searchValueSpecified() As Boolean
            Get
                Return Me.searchValueFieldSpecified
            End Get
            Set
                Me.searchValueFieldSpecified = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class SearchColumnBooleanCustomField
        Inherits SearchColumnCustomField
        
        Private searchValueField As Boolean
        
        Public Property searchValue() As Boolean
            Get
                Return Me.searchValueField
            End Get
            Set
                Me.searchValueField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class StringCustomFieldRef
        Inherits CustomFieldRef
        
        Private valueField As String
        
        Public Property value() As String
            Get
                Return Me.valueField
            End Get
            Set
                Me.valueField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class DateCustomFieldRef
        Inherits CustomFieldRef
        
        Private valueField As Date
        
        Public Property value() As Date
            Get
                Return Me.valueField
            End Get
            Set
                Me.valueField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class SelectCustomFieldRef
        Inherits CustomFieldRef
        
        Private valueField As ListOrRecordRef
        
        Public Property value() As ListOrRecordRef
            Get
                Return Me.valueField
            End Get
            Set
                Me.valueField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class MultiSelectCustomFieldRef
        Inherits CustomFieldRef
        
        Private valueField() As ListOrRecordRef
        
        <System.Xml.Serialization.XmlElementAttribute("value")>  _
        Public Property value() As ListOrRecordRef()
            Get
                Return Me.valueField
            End Get
            Set
                Me.valueField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class ChangeEmail
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class ItemAvailabilityFilter
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class ItemAvailability
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class PostingTransactionSummaryField
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class PostingTransactionSummaryFilter
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class GetPostingTransactionSummaryResult
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:messages_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class AsyncSearchResult
        Inherits AsyncResult
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class AccountingBookDetailList
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class Partners
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class TransactionShipGroup
        
        Private weightField As Double
        Private weightFieldSpecified As Boolean
        Private handlingRateField As Double
        Private handlingRateFieldSpecified As Boolean
        Private isHandlingTaxableField As Boolean
        Private isHandlingTaxableFieldSpecified As Boolean
        Private handlingTax2AmtField As Double
        Private handlingTax2AmtFieldSpecified As Boolean
        
        Public Property weight() As Double
            Get
                Return Me.weightField
            End Get
            Set
                Me.weightField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property weightSpecified() As Boolean
            Get
                Return Me.weightFieldSpecified
            End Get
            Set
                Me.weightFieldSpecified = value
            End Set
        End Property
        
        Public Property handlingRate() As Double
            Get
                Return Me.handlingRateField
            End Get
            Set
                Me.handlingRateField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property handlingRateSpecified() As Boolean
            Get
                Return Me.handlingRateFieldSpecified
            End Get
            Set
                Me.handlingRateFieldSpecified = value
            End Set
        End Property
        
        Public Property isHandlingTaxable() As Boolean
            Get
                Return Me.isHandlingTaxableField
            End Get
            Set
                Me.isHandlingTaxableField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property isHandlingTaxableSpecified() As Boolean
            Get
                Return Me.isHandlingTaxableFieldSpecified
            End Get
            Set
                Me.isHandlingTaxableFieldSpecified = value
            End Set
        End Property
        
        Public Property handlingTax2Amt() As Double
            Get
                Return Me.handlingTax2AmtField
            End Get
            Set
                Me.handlingTax2AmtField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property handlingTax2AmtSpecified() As Boolean
            Get
                Return Me.handlingTax2AmtFieldSpecified
            End Get
            Set
                Me.handlingTax2AmtFieldSpecified = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class ClassificationSearchBasic
        Inherits SearchRecordBasic
        
        Private isInactiveField As SearchBooleanField
        
        Public Property isInactive() As SearchBooleanField
            Get
                Return Me.isInactiveField
            End Get
            Set
                Me.isInactiveField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class ContactSearchBasic
        Inherits SearchRecordBasic
        
        Private companyField As SearchMultiSelectField
        Private contactRoleField As SearchMultiSelectField
        Private emailField As SearchStringField
        Private externalIdField As SearchMultiSelectField
        Private typeField As SearchEnumMultiSelectField
        
        Public Property company() As SearchMultiSelectField
            Get
                Return Me.companyField
            End Get
            Set
                Me.companyField = value
            End Set
        End Property
        
        Public Property contactRole() As SearchMultiSelectField
            Get
                Return Me.contactRoleField
            End Get
            Set
                Me.contactRoleField = value
            End Set
        End Property
        
        Public Property email() As SearchStringField
            Get
                Return Me.emailField
            End Get
            Set
                Me.emailField = value
            End Set
        End Property
        
        Public Property externalId() As SearchMultiSelectField
            Get
                Return Me.externalIdField
            End Get
            Set
                Me.externalIdField = value
            End Set
        End Property
        
        Public Property [type]() As SearchEnumMultiSelectField
            Get
                Return Me.typeField
            End Get
            Set
                Me.typeField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class CustomerSearchBasic
        Inherits SearchRecordBasic
        
        Private externalIdField As SearchMultiSelectField
        Private internalIdField As SearchMultiSelectField
        Private priceLevelField As SearchMultiSelectField
        
        Public Property externalId() As SearchMultiSelectField
            Get
                Return Me.externalIdField
            End Get
            Set
                Me.externalIdField = value
            End Set
        End Property
        
        Public Property internalId() As SearchMultiSelectField
            Get
                Return Me.internalIdField
            End Get
            Set
                Me.internalIdField = value
            End Set
        End Property
        
        Public Property priceLevel() As SearchMultiSelectField
            Get
                Return Me.priceLevelField
            End Get
            Set
                Me.priceLevelField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class DepartmentSearchBasic
        Inherits SearchRecordBasic
        
        Private isInactiveField As SearchBooleanField
        
        Public Property isInactive() As SearchBooleanField
            Get
                Return Me.isInactiveField
            End Get
            Set
                Me.isInactiveField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class EmployeeSearchBasic
        Inherits SearchRecordBasic
        
        Private salesRepField As SearchBooleanField
        
        Public Property salesRep() As SearchBooleanField
            Get
                Return Me.salesRepField
            End Get
            Set
                Me.salesRepField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class FileSearchBasic
        Inherits SearchRecordBasic
        
        Private nameField As SearchStringField
        
        Public Property name() As SearchStringField
            Get
                Return Me.nameField
            End Get
            Set
                Me.nameField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class ItemSearchBasic
        Inherits SearchRecordBasic
        
        Private internalIdField As SearchMultiSelectField
        Private isInactiveField As SearchBooleanField
        Private isOnlineField As SearchBooleanField
        Private itemIdField As SearchStringField
        Private typeField As SearchEnumMultiSelectField
        
        Public Property internalId() As SearchMultiSelectField
            Get
                Return Me.internalIdField
            End Get
            Set
                Me.internalIdField = value
            End Set
        End Property
        
        Public Property isInactive() As SearchBooleanField
            Get
                Return Me.isInactiveField
            End Get
            Set
                Me.isInactiveField = value
            End Set
        End Property
        
        Public Property isOnline() As SearchBooleanField
            Get
                Return Me.isOnlineField
            End Get
            Set
                Me.isOnlineField = value
            End Set
        End Property
        
        Public Property itemId() As SearchStringField
            Get
                Return Me.itemIdField
            End Get
            Set
                Me.itemIdField = value
            End Set
        End Property
        
        Public Property [type]() As SearchEnumMultiSelectField
            Get
                Return Me.typeField
            End Get
            Set
                Me.typeField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class TaxGroupSearchBasic
        Inherits SearchRecordBasic
        
        Private isInactiveField As SearchBooleanField
        
        Public Property isInactive() As SearchBooleanField
            Get
                Return Me.isInactiveField
            End Get
            Set
                Me.isInactiveField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class TermSearchBasic
        Inherits SearchRecordBasic
        
        Private isInactiveField As SearchBooleanField
        
        Public Property isInactive() As SearchBooleanField
            Get
                Return Me.isInactiveField
            End Get
            Set
                Me.isInactiveField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class TransactionSearchBasic
        Inherits SearchRecordBasic
        
        Private createdFromField As SearchMultiSelectField
        Private externalIdField As SearchMultiSelectField
        Private internalIdField As SearchMultiSelectField
        Private typeField As SearchEnumMultiSelectField
        
        Public Property createdFrom() As SearchMultiSelectField
            Get
                Return Me.createdFromField
            End Get
            Set
                Me.createdFromField = value
            End Set
        End Property
        
        Public Property externalId() As SearchMultiSelectField
            Get
                Return Me.externalIdField
            End Get
            Set
                Me.externalIdField = value
            End Set
        End Property
        
        Public Property internalId() As SearchMultiSelectField
            Get
                Return Me.internalIdField
            End Get
            Set
                Me.internalIdField = value
            End Set
        End Property
        
        Public Property [type]() As SearchEnumMultiSelectField
            Get
                Return Me.typeField
            End Get
            Set
                Me.typeField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class UnitsTypeSearchBasic
        Inherits SearchRecordBasic
        
        Private isInactiveField As SearchBooleanField
        
        Public Property isInactive() As SearchBooleanField
            Get
                Return Me.isInactiveField
            End Get
            Set
                Me.isInactiveField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class VendorSearchBasic
        Inherits SearchRecordBasic
        
        Private isInactiveField As SearchBooleanField
        
        Public Property isInactive() As SearchBooleanField
            Get
                Return Me.isInactiveField
            End Get
            Set
                Me.isInactiveField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class BinSearchRowBasic
        Inherits SearchRowBasic
        
        Private internalIdField() As SearchColumnSelectField
        
        <System.Xml.Serialization.XmlElementAttribute("internalId")>  _
        Public Property internalId() As SearchColumnSelectField()
            Get
                Return Me.internalIdField
            End Get
            Set
                Me.internalIdField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class ContactSearchRowBasic
        Inherits SearchRowBasic
        
        Private internalIdField() As SearchColumnSelectField
        
        <System.Xml.Serialization.XmlElementAttribute("internalId")>  _
        Public Property internalId() As SearchColumnSelectField()
            Get
                Return Me.internalIdField
            End Get
            Set
                Me.internalIdField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class CustomerSearchRowBasic
        Inherits SearchRowBasic
        
        Private entityIdField() As SearchColumnStringField
        Private externalIdField() As SearchColumnSelectField
        Private internalIdField() As SearchColumnSelectField
        Private customFieldListField() As SearchColumnCustomField
        
        <System.Xml.Serialization.XmlElementAttribute("entityId")>  _
        Public Property entityId() As SearchColumnStringField()
            Get
                Return Me.entityIdField
            End Get
            Set
                Me.entityIdField = value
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
        
        <System.Xml.Serialization.XmlArrayItemAttribute("customField", [Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com", IsNullable:=false)>  _
        Public Property customFieldList() As SearchColumnCustomField()
            Get
                Return Me.customFieldListField
            End Get
            Set
                Me.customFieldListField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class EmployeeSearchRowBasic
        Inherits SearchRowBasic
        
        Private externalIdField() As SearchColumnSelectField
        Private firstNameField() As SearchColumnStringField
        Private internalIdField() As SearchColumnSelectField
        Private lastNameField() As SearchColumnStringField
        
        <System.Xml.Serialization.XmlElementAttribute("externalId")>  _
        Public Property externalId() As SearchColumnSelectField()
            Get
                Return Me.externalIdField
            End Get
            Set
                Me.externalIdField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("firstName")>  _
        Public Property firstName() As SearchColumnStringField()
            Get
                Return Me.firstNameField
            End Get
            Set
                Me.firstNameField = value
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
        
        <System.Xml.Serialization.XmlElementAttribute("lastName")>  _
        Public Property lastName() As SearchColumnStringField()
            Get
                Return Me.lastNameField
            End Get
            Set
                Me.lastNameField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class InboundShipmentSearchRowBasic
        Inherits SearchRowBasic
        
        Private purchaseOrderField() As SearchColumnSelectField
        Private quantityRemainingField() As SearchColumnDoubleField
        Private customFieldListField() As SearchColumnCustomField
        
        <System.Xml.Serialization.XmlElementAttribute("purchaseOrder")>  _
        Public Property purchaseOrder() As SearchColumnSelectField()
            Get
                Return Me.purchaseOrderField
            End Get
            Set
                Me.purchaseOrderField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("quantityRemaining")>  _
        Public Property quantityRemaining() As SearchColumnDoubleField()
            Get
                Return Me.quantityRemainingField
            End Get
            Set
                Me.quantityRemainingField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlArrayItemAttribute("customField", [Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com", IsNullable:=false)>  _
        Public Property customFieldList() As SearchColumnCustomField()
            Get
                Return Me.customFieldListField
            End Get
            Set
                Me.customFieldListField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class ItemSearchRowBasic
        Inherits SearchRowBasic
        
        Private externalIdField() As SearchColumnSelectField
        Private internalIdField() As SearchColumnSelectField
        Private isDropShipItemField() As SearchColumnBooleanField
        Private isSerialItemField() As SearchColumnBooleanField
        Private itemIdField() As SearchColumnStringField
        Private locationQuantityAvailableField() As SearchColumnDoubleField
        Private locationQuantityCommittedField() As SearchColumnDoubleField
        Private locationQuantityOnHandField() As SearchColumnDoubleField
        Private locationQuantityOnOrderField() As SearchColumnDoubleField
        Private memberItemField() As SearchColumnSelectField
        Private memberQuantityField() As SearchColumnDoubleField
        Private quantityBackOrderedField() As SearchColumnDoubleField
        Private saleUnitField() As SearchColumnSelectField
        Private typeField() As SearchColumnEnumSelectField
        Private customFieldListField() As SearchColumnCustomField
        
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
        
        <System.Xml.Serialization.XmlElementAttribute("isDropShipItem")>  _
        Public Property isDropShipItem() As SearchColumnBooleanField()
            Get
                Return Me.isDropShipItemField
            End Get
            Set
                Me.isDropShipItemField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("isSerialItem")>  _
        Public Property isSerialItem() As SearchColumnBooleanField()
            Get
                Return Me.isSerialItemField
            End Get
            Set
                Me.isSerialItemField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("itemId")>  _
        Public Property itemId() As SearchColumnStringField()
            Get
                Return Me.itemIdField
            End Get
            Set
                Me.itemIdField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("locationQuantityAvailable")>  _
        Public Property locationQuantityAvailable() As SearchColumnDoubleField()
            Get
                Return Me.locationQuantityAvailableField
            End Get
            Set
                Me.locationQuantityAvailableField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("locationQuantityCommitted")>  _
        Public Property locationQuantityCommitted() As SearchColumnDoubleField()
            Get
                Return Me.locationQuantityCommittedField
            End Get
            Set
                Me.locationQuantityCommittedField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("locationQuantityOnHand")>  _
        Public Property locationQuantityOnHand() As SearchColumnDoubleField()
            Get
                Return Me.locationQuantityOnHandField
            End Get
            Set
                Me.locationQuantityOnHandField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("locationQuantityOnOrder")>  _
        Public Property locationQuantityOnOrder() As SearchColumnDoubleField()
            Get
                Return Me.locationQuantityOnOrderField
            End Get
            Set
                Me.locationQuantityOnOrderField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("memberItem")>  _
        Public Property memberItem() As SearchColumnSelectField()
            Get
                Return Me.memberItemField
            End Get
            Set
                Me.memberItemField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("memberQuantity")>  _
        Public Property memberQuantity() As SearchColumnDoubleField()
            Get
                Return Me.memberQuantityField
            End Get
            Set
                Me.memberQuantityField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("quantityBackOrdered")>  _
        Public Property quantityBackOrdered() As SearchColumnDoubleField()
            Get
                Return Me.quantityBackOrderedField
            End Get
            Set
                Me.quantityBackOrderedField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("saleUnit")>  _
        Public Property saleUnit() As SearchColumnSelectField()
            Get
                Return Me.saleUnitField
            End Get
            Set
                Me.saleUnitField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("type")>  _
        Public Property [type]() As SearchColumnEnumSelectField()
            Get
                Return Me.typeField
            End Get
            Set
                Me.typeField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlArrayItemAttribute("customField", [Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com", IsNullable:=false)>  _
        Public Property customFieldList() As SearchColumnCustomField()
            Get
                Return Me.customFieldListField
            End Get
            Set
                Me.customFieldListField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class TransactionSearchRowBasic
        Inherits SearchRowBasic
        
        Private amountField() As SearchColumnDoubleField
        Private amountPaidField() As SearchColumnDoubleField
        Private closeDateField() As SearchColumnDateField
        Private createdFromField() As SearchColumnSelectField
        Private emailField() As SearchColumnStringField
        Private entityField() As SearchColumnSelectField
        Private externalIdField() As SearchColumnSelectField
        Private internalIdField() As SearchColumnSelectField
        Private itemField() As SearchColumnSelectField
        Private lastModifiedDateField() As SearchColumnDateField
        Private quantityField() As SearchColumnDoubleField
        Private salesOrderField() As SearchColumnSelectField
        Private tranDateField() As SearchColumnDateField
        Private tranIdField() As SearchColumnStringField
        Private typeField() As SearchColumnEnumSelectField
        Private customFieldListField() As SearchColumnCustomField
        
        <System.Xml.Serialization.XmlElementAttribute("amount")>  _
        Public Property amount() As SearchColumnDoubleField()
            Get
                Return Me.amountField
            End Get
            Set
                Me.amountField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("amountPaid")>  _
        Public Property amountPaid() As SearchColumnDoubleField()
            Get
                Return Me.amountPaidField
            End Get
            Set
                Me.amountPaidField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("closeDate")>  _
        Public Property closeDate() As SearchColumnDateField()
            Get
                Return Me.closeDateField
            End Get
            Set
                Me.closeDateField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("createdFrom")>  _
        Public Property createdFrom() As SearchColumnSelectField()
            Get
                Return Me.createdFromField
            End Get
            Set
                Me.createdFromField = value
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
        
        <System.Xml.Serialization.XmlElementAttribute("entity")>  _
        Public Property entity() As SearchColumnSelectField()
            Get
                Return Me.entityField
            End Get
            Set
                Me.entityField = value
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
        
        <System.Xml.Serialization.XmlElementAttribute("item")>  _
        Public Property item() As SearchColumnSelectField()
            Get
                Return Me.itemField
            End Get
            Set
                Me.itemField = value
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
        
        <System.Xml.Serialization.XmlElementAttribute("quantity")>  _
        Public Property quantity() As SearchColumnDoubleField()
            Get
                Return Me.quantityField
            End Get
            Set
                Me.quantityField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("salesOrder")>  _
        Public Property salesOrder() As SearchColumnSelectField()
            Get
                Return Me.salesOrderField
            End Get
            Set
                Me.salesOrderField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("tranDate")>  _
        Public Property tranDate() As SearchColumnDateField()
            Get
                Return Me.tranDateField
            End Get
            Set
                Me.tranDateField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("tranId")>  _
        Public Property tranId() As SearchColumnStringField()
            Get
                Return Me.tranIdField
            End Get
            Set
                Me.tranIdField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("type")>  _
        Public Property [type]() As SearchColumnEnumSelectField()
            Get
                Return Me.typeField
            End Get
            Set
                Me.typeField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlArrayItemAttribute("customField", [Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com", IsNullable:=false)>  _
        Public Property customFieldList() As SearchColumnCustomField()
            Get
                Return Me.customFieldListField
            End Get
            Set
                Me.customFieldListField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:relationships_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class Contact
        Inherits Record
        
        Private companyField As RecordRef
        Private firstNameField As String
        Private lastNameField As String
        Private phoneField As String
        Private mobilePhoneField As String
        Private emailField As String
        Private internalIdField As String
        Private externalIdField As String
        
        Public Property company() As RecordRef
            Get
                Return Me.companyField
            End Get
            Set
                Me.companyField = value
            End Set
        End Property
        
        Public Property firstName() As String
            Get
                Return Me.firstNameField
            End Get
            Set
                Me.firstNameField = value
            End Set
        End Property
        
        Public Property lastName() As String
            Get
                Return Me.lastNameField
            End Get
            Set
                Me.lastNameField = value
            End Set
        End Property
        
        Public Property phone() As String
            Get
                Return Me.phoneField
            End Get
            Set
                Me.phoneField = value
            End Set
        End Property
        
        Public Property mobilePhone() As String
            Get
                Return Me.mobilePhoneField
            End Get
            Set
                Me.mobilePhoneField = value
            End Set
        End Property
        
        Public Property email() As String
            Get
                Return Me.emailField
            End Get
            Set
                Me.emailField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property internalId() As String
            Get
                Return Me.internalIdField
            End Get
            Set
                Me.internalIdField = value
            End Set
        End Property
        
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
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:relationships_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class Customer
        Inherits Record
        
        Private entityIdField As String
        Private isPersonField As Boolean
        Private companyNameField As String
        Private firstNameField As String
        Private lastNameField As String
        Private phoneField As String
        Private faxField As String
        Private emailField As String
        Private altPhoneField As String
        Private categoryField As RecordRef
        Private printTransactionsField As Boolean
        Private printTransactionsFieldSpecified As Boolean
        Private emailTransactionsField As Boolean
        Private emailTransactionsFieldSpecified As Boolean
        Private priceLevelField As RecordRef
        Private termsField As RecordRef
        Private creditHoldOverrideField As CustomerCreditHoldOverride
        Private taxItemField As RecordRef
        Private addressbookListField As CustomerAddressbookList
        Private customFieldListField() As CustomFieldRef
        Private internalIdField As String
        Private externalIdField As String
        
        Public Property entityId() As String
            Get
                Return Me.entityIdField
            End Get
            Set
                Me.entityIdField = value
            End Set
        End Property
        
        Public Property isPerson() As Boolean
            Get
                Return Me.isPersonField
            End Get
            Set
                Me.isPersonField = value
            End Set
        End Property
        
        Public Property companyName() As String
            Get
                Return Me.companyNameField
            End Get
            Set
                Me.companyNameField = value
            End Set
        End Property
        
        Public Property firstName() As String
            Get
                Return Me.firstNameField
            End Get
            Set
                Me.firstNameField = value
            End Set
        End Property
        
        Public Property lastName() As String
            Get
                Return Me.lastNameField
            End Get
            Set
                Me.lastNameField = value
            End Set
        End Property
        
        Public Property phone() As String
            Get
                Return Me.phoneField
            End Get
            Set
                Me.phoneField = value
            End Set
        End Property
        
        Public Property fax() As String
            Get
                Return Me.faxField
            End Get
            Set
                Me.faxField = value
            End Set
        End Property
        
        Public Property email() As String
            Get
                Return Me.emailField
            End Get
            Set
                Me.emailField = value
            End Set
        End Property
        
        Public Property altPhone() As String
            Get
                Return Me.altPhoneField
            End Get
            Set
                Me.altPhoneField = value
            End Set
        End Property
        
        Public Property category() As RecordRef
            Get
                Return Me.categoryField
            End Get
            Set
                Me.categoryField = value
            End Set
        End Property
        
        Public Property printTransactions() As Boolean
            Get
                Return Me.printTransactionsField
            End Get
            Set
                Me.printTransactionsField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property printTransactionsSpecified() As Boolean
            Get
                Return Me.printTransactionsFieldSpecified
            End Get
            Set
                Me.printTransactionsFieldSpecified = value
            End Set
        End Property
        
        Public Property emailTransactions() As Boolean
            Get
                Return Me.emailTransactionsField
            End Get
            Set
                Me.emailTransactionsField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property emailTransactionsSpecified() As Boolean
            Get
                Return Me.emailTransactionsFieldSpecified
            End Get
            Set
                Me.emailTransactionsFieldSpecified = value
            End Set
        End Property
        
        Public Property priceLevel() As RecordRef
            Get
                Return Me.priceLevelField
            End Get
            Set
                Me.priceLevelField = value
            End Set
        End Property
        
        Public Property terms() As RecordRef
            Get
                Return Me.termsField
            End Get
            Set
                Me.termsField = value
            End Set
        End Property
        
        Public Property creditHoldOverride() As CustomerCreditHoldOverride
            Get
                Return Me.creditHoldOverrideField
            End Get
            Set
                Me.creditHoldOverrideField = value
            End Set
        End Property
        
        Public Property taxItem() As RecordRef
            Get
                Return Me.taxItemField
            End Get
            Set
                Me.taxItemField = value
            End Set
        End Property
        
        Public Property addressbookList() As CustomerAddressbookList
            Get
                Return Me.addressbookListField
            End Get
            Set
                Me.addressbookListField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlArrayItemAttribute("customField", [Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com", IsNullable:=false)>  _
        Public Property customFieldList() As CustomFieldRef()
            Get
                Return Me.customFieldListField
            End Get
            Set
                Me.customFieldListField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property internalId() As String
            Get
                Return Me.internalIdField
            End Get
            Set
                Me.internalIdField = value
            End Set
        End Property
        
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
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:relationships_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class Vendor
        Inherits Record
        
        Private companyNameField As String
        Private dateCreatedField As Date
        Private internalIdField As String
        Private externalIdField As String
        
        Public Property companyName() As String
            Get
                Return Me.companyNameField
            End Get
            Set
                Me.companyNameField = value
            End Set
        End Property
        
        Public Property dateCreated() As Date
            Get
                Return Me.dateCreatedField
            End Get
            Set
                Me.dateCreatedField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property internalId() As String
            Get
                Return Me.internalIdField
            End Get
            Set
                Me.internalIdField = value
            End Set
        End Property
        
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
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:relationships_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class CustomerSearch
        Inherits SearchRecord
        
        Private basicField As CustomerSearchBasic
        
        Public Property basic() As CustomerSearchBasic
            Get
                Return Me.basicField
            End Get
            Set
                Me.basicField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:relationships_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class CustomerSearchAdvanced
        Inherits SearchRecord
        
        Private savedSearchIdField As String
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property savedSearchId() As String
            Get
                Return Me.savedSearchIdField
            End Get
            Set
                Me.savedSearchIdField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:relationships_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class ContactSearchAdvanced
        Inherits SearchRecord
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:relationships_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class ContactSearchRow
        Inherits SearchRow
        
        Private basicField As ContactSearchRowBasic
        Private customerJoinField As CustomerSearchRowBasic
        
        Public Property basic() As ContactSearchRowBasic
            Get
                Return Me.basicField
            End Get
            Set
                Me.basicField = value
            End Set
        End Property
        
        Public Property customerJoin() As CustomerSearchRowBasic
            Get
                Return Me.customerJoinField
            End Get
            Set
                Me.customerJoinField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:relationships_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class CustomerSearchRow
        Inherits SearchRow
        
        Private basicField As CustomerSearchRowBasic
        
        Public Property basic() As CustomerSearchRowBasic
            Get
                Return Me.basicField
            End Get
            Set
                Me.basicField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:relationships_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class JobMilestones
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:relationships_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class JobPlStatement
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:employees_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class Employee
        Inherits Record
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:employees_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class EmployeeSearchAdvanced
        Inherits SearchRecord
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:employees_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class EmployeeSearchRow
        Inherits SearchRow
        
        Private basicField As EmployeeSearchRowBasic
        
        Public Property basic() As EmployeeSearchRowBasic
            Get
                Return Me.basicField
            End Get
            Set
                Me.basicField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:employees_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class EmployeeAddressbook
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:employees_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class EmployeeEarning
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class InventoryItem
        Inherits Record
        
        Private purchaseTaxCodeField As RecordRef
        Private salesTaxCodeField As RecordRef
        Private incomeAccountField As RecordRef
        Private itemIdField As String
        Private displayNameField As String
        Private vendorNameField As String
        Private departmentField As RecordRef
        Private classField As RecordRef
        Private locationField As RecordRef
        Private offerSupportField As Boolean
        Private offerSupportFieldSpecified As Boolean
        Private useBinsField As Boolean
        Private useBinsFieldSpecified As Boolean
        Private salesDescriptionField As String
        Private weightField As Double
        Private weightFieldSpecified As Boolean
        Private weightUnitField As ItemWeightUnit
        Private weightUnitFieldSpecified As Boolean
        Private costField As Double
        Private lastPurchasePriceField As Double
        Private quantityReorderUnitsField As Double
        Private preferredLocationField As RecordRef
        Private trackLandedCostField As Boolean
        Private trackLandedCostFieldSpecified As Boolean
        Private supplyReplenishmentMethodField As RecordRef
        Private pricesIncludeTaxField As Boolean
        Private pricesIncludeTaxFieldSpecified As Boolean
        Private pricingMatrixField As PricingMatrix
        Private storeDisplayThumbnailField As RecordRef
        Private storeDisplayImageField As RecordRef
        Private storeDetailedDescriptionField As String
        Private pageTitleField As String
        Private metaTagHtmlField As String
        Private searchKeywordsField As String
        Private isOnlineField As Boolean
        Private isOnlineFieldSpecified As Boolean
        Private itemVendorListField As ItemVendorList
        Private vendorField As RecordRef
        Private binNumberListField As InventoryItemBinNumberList
        Private customFieldListField() As CustomFieldRef
        Private internalIdField As String
        Private externalIdField As String
        
        Public Property purchaseTaxCode() As RecordRef
            Get
                Return Me.purchaseTaxCodeField
            End Get
            Set
                Me.purchaseTaxCodeField = value
            End Set
        End Property
        
        Public Property salesTaxCode() As RecordRef
            Get
                Return Me.salesTaxCodeField
            End Get
            Set
                Me.salesTaxCodeField = value
            End Set
        End Property
        
        Public Property incomeAccount() As RecordRef
            Get
                Return Me.incomeAccountField
            End Get
            Set
                Me.incomeAccountField = value
            End Set
        End Property
        
        Public Property itemId() As String
            Get
                Return Me.itemIdField
            End Get
            Set
                Me.itemIdField = value
            End Set
        End Property
        
        Public Property displayName() As String
            Get
                Return Me.displayNameField
            End Get
            Set
                Me.displayNameField = value
            End Set
        End Property
        
        Public Property vendorName() As String
            Get
                Return Me.vendorNameField
            End Get
            Set
                Me.vendorNameField = value
            End Set
        End Property
        
        Public Property department() As RecordRef
            Get
                Return Me.departmentField
            End Get
            Set
                Me.departmentField = value
            End Set
        End Property
        
        Public Property [class]() As RecordRef
            Get
                Return Me.classField
            End Get
            Set
                Me.classField = value
            End Set
        End Property
        
        Public Property location() As RecordRef
            Get
                Return Me.locationField
            End Get
            Set
                Me.locationField = value
            End Set
        End Property
        
        Public Property offerSupport() As Boolean
            Get
                Return Me.offerSupportField
            End Get
            Set
                Me.offerSupportField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property offerSupportSpecified() As Boolean
            Get
                Return Me.offerSupportFieldSpecified
            End Get
            Set
                Me.offerSupportFieldSpecified = value
            End Set
        End Property
        
        Public Property useBins() As Boolean
            Get
                Return Me.useBinsField
            End Get
            Set
                Me.useBinsField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property useBinsSpecified() As Boolean
            Get
                Return Me.useBinsFieldSpecified
            End Get
            Set
                Me.useBinsFieldSpecified = value
            End Set
        End Property
        
        Public Property salesDescription() As String
            Get
                Return Me.salesDescriptionField
            End Get
            Set
                Me.salesDescriptionField = value
            End Set
        End Property
        
        Public Property weight() As Double
            Get
                Return Me.weightField
            End Get
            Set
                Me.weightField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property weightSpecified() As Boolean
            Get
                Return Me.weightFieldSpecified
            End Get
            Set
                Me.weightFieldSpecified = value
            End Set
        End Property
        
        Public Property weightUnit() As ItemWeightUnit
            Get
                Return Me.weightUnitField
            End Get
            Set
                Me.weightUnitField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property weightUnitSpecified() As Boolean
            Get
                Return Me.weightUnitFieldSpecified
            End Get
            Set
                Me.weightUnitFieldSpecified = value
            End Set
        End Property
        
        Public Property cost() As Double
            Get
                Return Me.costField
            End Get
            Set
                Me.costField = value
            End Set
        End Property
        
        Public Property lastPurchasePrice() As Double
            Get
                Return Me.lastPurchasePriceField
            End Get
            Set
                Me.lastPurchasePriceField = value
            End Set
        End Property
        
        Public Property quantityReorderUnits() As Double
            Get
                Return Me.quantityReorderUnitsField
            End Get
            Set
                Me.quantityReorderUnitsField = value
            End Set
        End Property
        
        Public Property preferredLocation() As RecordRef
            Get
                Return Me.preferredLocationField
            End Get
            Set
                Me.preferredLocationField = value
            End Set
        End Property
        
        Public Property trackLandedCost() As Boolean
            Get
                Return Me.trackLandedCostField
            End Get
            Set
                Me.trackLandedCostField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property trackLandedCostSpecified() As Boolean
            Get
                Return Me.trackLandedCostFieldSpecified
            End Get
            Set
                Me.trackLandedCostFieldSpecified = value
            End Set
        End Property
        
        Public Property supplyReplenishmentMethod() As RecordRef
            Get
                Return Me.supplyReplenishmentMethodField
            End Get
            Set
                Me.supplyReplenishmentMethodField = value
            End Set
        End Property
        
        Public Property pricesIncludeTax() As Boolean
            Get
                Return Me.pricesIncludeTaxField
            End Get
            Set
                Me.pricesIncludeTaxField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property pricesIncludeTaxSpecified() As Boolean
            Get
                Return Me.pricesIncludeTaxFieldSpecified
            End Get
            Set
                Me.pricesIncludeTaxFieldSpecified = value
            End Set
        End Property
        
        Public Property pricingMatrix() As PricingMatrix
            Get
                Return Me.pricingMatrixField
            End Get
            Set
                Me.pricingMatrixField = value
            End Set
        End Property
        
        Public Property storeDisplayThumbnail() As RecordRef
            Get
                Return Me.storeDisplayThumbnailField
            End Get
            Set
                Me.storeDisplayThumbnailField = value
            End Set
        End Property
        
        Public Property storeDisplayImage() As RecordRef
            Get
                Return Me.storeDisplayImageField
            End Get
            Set
                Me.storeDisplayImageField = value
            End Set
        End Property
        
        Public Property storeDetailedDescription() As String
            Get
                Return Me.storeDetailedDescriptionField
            End Get
            Set
                Me.storeDetailedDescriptionField = value
            End Set
        End Property
        
        Public Property pageTitle() As String
            Get
                Return Me.pageTitleField
            End Get
            Set
                Me.pageTitleField = value
            End Set
        End Property
        
        Public Property metaTagHtml() As String
            Get
                Return Me.metaTagHtmlField
            End Get
            Set
                Me.metaTagHtmlField = value
            End Set
        End Property
        
        Public Property searchKeywords() As String
            Get
                Return Me.searchKeywordsField
            End Get
            Set
                Me.searchKeywordsField = value
            End Set
        End Property
        
        Public Property isOnline() As Boolean
            Get
                Return Me.isOnlineField
            End Get
            Set
                Me.isOnlineField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property isOnlineSpecified() As Boolean
            Get
                Return Me.isOnlineFieldSpecified
            End Get
            Set
                Me.isOnlineFieldSpecified = value
            End Set
        End Property
        
        Public Property itemVendorList() As ItemVendorList
            Get
                Return Me.itemVendorListField
            End Get
            Set
                Me.itemVendorListField = value
            End Set
        End Property
        
        Public Property vendor() As RecordRef
            Get
                Return Me.vendorField
            End Get
            Set
                Me.vendorField = value
            End Set
        End Property
        
        Public Property binNumberList() As InventoryItemBinNumberList
            Get
                Return Me.binNumberListField
            End Get
            Set
                Me.binNumberListField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlArrayItemAttribute("customField", [Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com", IsNullable:=false)>  _
        Public Property customFieldList() As CustomFieldRef()
            Get
                Return Me.customFieldListField
            End Get
            Set
                Me.customFieldListField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property internalId() As String
            Get
                Return Me.internalIdField
            End Get
            Set
                Me.internalIdField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property externalId() As String
            Get
                Return Me.externalIdField
            End Get
            Set
                Me.externalIdField = value
            End Set
        End Property
        Private storeDisplayNameField As String
        Private storeDescriptionField As String
        Private lastModifiedDateField As Date
        Private lastModifiedDateFieldSpecified As Boolean
        Private minimumQuantityField As Long
        Private minimumQuantityFieldSpecified As Boolean
        Private isSpecialOrderItemField As Boolean
        Private isSpecialOrderItemFieldSpecified As Boolean
        Private isDropShipItemField As Boolean
        Private isDropShipItemFieldSpecified As Boolean
        Private quantityPricingScheduleField As RecordRef
        
        Public Property storeDisplayName() As String
            Get
                Return Me.storeDisplayNameField
            End Get
            Set
                Me.storeDisplayNameField = value
            End Set
        End Property
        
        Public Property storeDescription() As String
            Get
                Return Me.storeDescriptionField
            End Get
            Set
                Me.storeDescriptionField = value
            End Set
        End Property
        
        Public Property lastModifiedDate() As Date
            Get
                Return Me.lastModifiedDateField
            End Get
            Set
                Me.lastModifiedDateField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property lastModifiedDateSpecified() As Boolean
            Get
                Return Me.lastModifiedDateFieldSpecified
            End Get
            Set
                Me.lastModifiedDateFieldSpecified = value
            End Set
        End Property
        
        Public Property minimumQuantity() As Long
            Get
                Return Me.minimumQuantityField
            End Get
            Set
                Me.minimumQuantityField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property minimumQuantitySpecified() As Boolean
            Get
                Return Me.minimumQuantityFieldSpecified
            End Get
            Set
                Me.minimumQuantityFieldSpecified = value
            End Set
        End Property
        
        Public Property isSpecialOrderItem() As Boolean
            Get
                Return Me.isSpecialOrderItemField
            End Get
            Set
                Me.isSpecialOrderItemField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property isSpecialOrderItemSpecified() As Boolean
            Get
                Return Me.isSpecialOrderItemFieldSpecified
            End Get
            Set
                Me.isSpecialOrderItemFieldSpecified = value
            End Set
        End Property
        
        Public Property isDropShipItem() As Boolean
            Get
                Return Me.isDropShipItemField
            End Get
            Set
                Me.isDropShipItemField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property isDropShipItemSpecified() As Boolean
            Get
                Return Me.isDropShipItemFieldSpecified
            End Get
            Set
                Me.isDropShipItemFieldSpecified = value
            End Set
        End Property
        
        Public Property quantityPricingSchedule() As RecordRef
            Get
                Return Me.quantityPricingScheduleField
            End Get
            Set
                Me.quantityPricingScheduleField = value
            End Set
        End Property
        
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class InventoryItemBinNumber
        
        Private binNumberField As RecordRef
        
        Public Property binNumber() As RecordRef
            Get
                Return Me.binNumberField
            End Get
            Set
                Me.binNumberField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class InventoryItemBinNumberList
        
        Private binNumberField() As InventoryItemBinNumber
        
        <System.Xml.Serialization.XmlElementAttribute("binNumber")>  _
        Public Property binNumber() As InventoryItemBinNumber()
            Get
                Return Me.binNumberField
            End Get
            Set
                Me.binNumberField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class KitItem
        Inherits Record
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class NonInventoryResaleItem
        Inherits Record
        
        Private purchaseTaxCodeField As RecordRef
        Private salesTaxCodeField As RecordRef
        Private incomeAccountField As RecordRef
        Private expenseAccountField As RecordRef
        Private itemIdField As String
        Private displayNameField As String
        Private vendorNameField As String
        Private departmentField As RecordRef
        Private classField As RecordRef
        Private locationField As RecordRef
        Private offerSupportField As Boolean
        Private offerSupportFieldSpecified As Boolean
        Private salesDescriptionField As String
        Private copyDescriptionField As Boolean
        Private copyDescriptionFieldSpecified As Boolean
        Private weightField As Double
        Private weightFieldSpecified As Boolean
        Private weightUnitField As ItemWeightUnit
        Private weightUnitFieldSpecified As Boolean
        Private costField As Double
        Private pricesIncludeTaxField As Boolean
        Private pricesIncludeTaxFieldSpecified As Boolean
        Private pricingMatrixField As PricingMatrix
        Private storeDisplayThumbnailField As RecordRef
        Private storeDisplayImageField As RecordRef
        Private storeDetailedDescriptionField As String
        Private pageTitleField As String
        Private metaTagHtmlField As String
        Private searchKeywordsField As String
        Private isOnlineField As Boolean
        Private isOnlineFieldSpecified As Boolean
        Private itemVendorListField As ItemVendorList
        Private vendorField As RecordRef
        Private customFieldListField() As CustomFieldRef
        Private internalIdField As String
        Private externalIdField As String
        
        Public Property purchaseTaxCode() As RecordRef
            Get
                Return Me.purchaseTaxCodeField
            End Get
            Set
                Me.purchaseTaxCodeField = value
            End Set
        End Property
        
        Public Property salesTaxCode() As RecordRef
            Get
                Return Me.salesTaxCodeField
            End Get
            Set
                Me.salesTaxCodeField = value
            End Set
        End Property
        
        Public Property incomeAccount() As RecordRef
            Get
                Return Me.incomeAccountField
            End Get
            Set
                Me.incomeAccountField = value
            End Set
        End Property
        
        Public Property expenseAccount() As RecordRef
            Get
                Return Me.expenseAccountField
            End Get
            Set
                Me.expenseAccountField = value
            End Set
        End Property
        
        Public Property itemId() As String
            Get
                Return Me.itemIdField
            End Get
            Set
                Me.itemIdField = value
            End Set
        End Property
        
        Public Property displayName() As String
            Get
                Return Me.displayNameField
            End Get
            Set
                Me.displayNameField = value
            End Set
        End Property
        
        Public Property vendorName() As String
            Get
                Return Me.vendorNameField
            End Get
            Set
                Me.vendorNameField = value
            End Set
        End Property
        
        Public Property department() As RecordRef
            Get
                Return Me.departmentField
            End Get
            Set
                Me.departmentField = value
            End Set
        End Property
        
        Public Property [class]() As RecordRef
            Get
                Return Me.classField
            End Get
            Set
                Me.classField = value
            End Set
        End Property
        
        Public Property location() As RecordRef
            Get
                Return Me.locationField
            End Get
            Set
                Me.locationField = value
            End Set
        End Property
        
        Public Property offerSupport() As Boolean
            Get
                Return Me.offerSupportField
            End Get
            Set
                Me.offerSupportField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property offerSupportSpecified() As Boolean
            Get
                Return Me.offerSupportFieldSpecified
            End Get
            Set
                Me.offerSupportFieldSpecified = value
            End Set
        End Property
        
        Public Property salesDescription() As String
            Get
                Return Me.salesDescriptionField
            End Get
            Set
                Me.salesDescriptionField = value
            End Set
        End Property
        
        Public Property copyDescription() As Boolean
            Get
                Return Me.copyDescriptionField
            End Get
            Set
                Me.copyDescriptionField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property copyDescriptionSpecified() As Boolean
            Get
                Return Me.copyDescriptionFieldSpecified
            End Get
            Set
                Me.copyDescriptionFieldSpecified = value
            End Set
        End Property
        
        Public Property weight() As Double
            Get
                Return Me.weightField
            End Get
            Set
                Me.weightField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property weightSpecified() As Boolean
            Get
                Return Me.weightFieldSpecified
            End Get
            Set
                Me.weightFieldSpecified = value
            End Set
        End Property
        
        Public Property weightUnit() As ItemWeightUnit
            Get
                Return Me.weightUnitField
            End Get
            Set
                Me.weightUnitField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property weightUnitSpecified() As Boolean
            Get
                Return Me.weightUnitFieldSpecified
            End Get
            Set
                Me.weightUnitFieldSpecified = value
            End Set
        End Property
        
        Public Property cost() As Double
            Get
                Return Me.costField
            End Get
            Set
                Me.costField = value
            End Set
        End Property
        
        Public Property pricesIncludeTax() As Boolean
            Get
                Return Me.pricesIncludeTaxField
            End Get
            Set
                Me.pricesIncludeTaxField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property pricesIncludeTaxSpecified() As Boolean
            Get
                Return Me.pricesIncludeTaxFieldSpecified
            End Get
            Set
                Me.pricesIncludeTaxFieldSpecified = value
            End Set
        End Property
        
        Public Property pricingMatrix() As PricingMatrix
            Get
                Return Me.pricingMatrixField
            End Get
            Set
                Me.pricingMatrixField = value
            End Set
        End Property
        
        Public Property storeDisplayThumbnail() As RecordRef
            Get
                Return Me.storeDisplayThumbnailField
            End Get
            Set
                Me.storeDisplayThumbnailField = value
            End Set
        End Property
        
        Public Property storeDisplayImage() As RecordRef
            Get
                Return Me.storeDisplayImageField
            End Get
            Set
                Me.storeDisplayImageField = value
            End Set
        End Property
        
        Public Property storeDetailedDescription() As String
            Get
                Return Me.storeDetailedDescriptionField
            End Get
            Set
                Me.storeDetailedDescriptionField = value
            End Set
        End Property
        
        Public Property pageTitle() As String
            Get
                Return Me.pageTitleField
            End Get
            Set
                Me.pageTitleField = value
            End Set
        End Property
        
        Public Property metaTagHtml() As String
            Get
                Return Me.metaTagHtmlField
            End Get
            Set
                Me.metaTagHtmlField = value
            End Set
        End Property
        
        Public Property searchKeywords() As String
            Get
                Return Me.searchKeywordsField
            End Get
            Set
                Me.searchKeywordsField = value
            End Set
        End Property
        
        Public Property isOnline() As Boolean
            Get
                Return Me.isOnlineField
            End Get
            Set
                Me.isOnlineField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property isOnlineSpecified() As Boolean
            Get
                Return Me.isOnlineFieldSpecified
            End Get
            Set
                Me.isOnlineFieldSpecified = value
            End Set
        End Property
        
        Public Property itemVendorList() As ItemVendorList
            Get
                Return Me.itemVendorListField
            End Get
            Set
                Me.itemVendorListField = value
            End Set
        End Property
        
        Public Property vendor() As RecordRef
            Get
                Return Me.vendorField
            End Get
            Set
                Me.vendorField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlArrayItemAttribute("customField", [Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com", IsNullable:=false)>  _
        Public Property customFieldList() As CustomFieldRef()
            Get
                Return Me.customFieldListField
            End Get
            Set
                Me.customFieldListField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property internalId() As String
            Get
                Return Me.internalIdField
            End Get
            Set
                Me.internalIdField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property externalId() As String
            Get
                Return Me.externalIdField
            End Get
            Set
                Me.externalIdField = value
            End Set
        End Property
        Private storeDisplayNameField As String
        Private storeDescriptionField As String
        Private lastModifiedDateField As Date
        Private lastModifiedDateFieldSpecified As Boolean
        Private minimumQuantityField As Long
        Private minimumQuantityFieldSpecified As Boolean
        Private isSpecialOrderItemField As Boolean
        Private isSpecialOrderItemFieldSpecified As Boolean
        Private isDropShipItemField As Boolean
        Private isDropShipItemFieldSpecified As Boolean
        Private quantityPricingScheduleField As RecordRef
        
        Public Property storeDisplayName() As String
            Get
                Return Me.storeDisplayNameField
            End Get
            Set
                Me.storeDisplayNameField = value
            End Set
        End Property
        
        Public Property storeDescription() As String
            Get
                Return Me.storeDescriptionField
            End Get
            Set
                Me.storeDescriptionField = value
            End Set
        End Property
        
        Public Property lastModifiedDate() As Date
            Get
                Return Me.lastModifiedDateField
            End Get
            Set
                Me.lastModifiedDateField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property lastModifiedDateSpecified() As Boolean
            Get
                Return Me.lastModifiedDateFieldSpecified
            End Get
            Set
                Me.lastModifiedDateFieldSpecified = value
            End Set
        End Property
        
        Public Property minimumQuantity() As Long
            Get
                Return Me.minimumQuantityField
            End Get
            Set
                Me.minimumQuantityField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property minimumQuantitySpecified() As Boolean
            Get
                Return Me.minimumQuantityFieldSpecified
            End Get
            Set
                Me.minimumQuantityFieldSpecified = value
            End Set
        End Property
        
        Public Property isSpecialOrderItem() As Boolean
            Get
                Return Me.isSpecialOrderItemField
            End Get
            Set
                Me.isSpecialOrderItemField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property isSpecialOrderItemSpecified() As Boolean
            Get
                Return Me.isSpecialOrderItemFieldSpecified
            End Get
            Set
                Me.isSpecialOrderItemFieldSpecified = value
            End Set
        End Property
        
        Public Property isDropShipItem() As Boolean
            Get
                Return Me.isDropShipItemField
            End Get
            Set
                Me.isDropShipItemField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property isDropShipItemSpecified() As Boolean
            Get
                Return Me.isDropShipItemFieldSpecified
            End Get
            Set
                Me.isDropShipItemFieldSpecified = value
            End Set
        End Property
        
        Public Property quantityPricingSchedule() As RecordRef
            Get
                Return Me.quantityPricingScheduleField
            End Get
            Set
                Me.quantityPricingScheduleField = value
            End Set
        End Property
        
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class NonInventorySaleItem
        Inherits Record
        
        Private salesTaxCodeField As RecordRef
        Private incomeAccountField As RecordRef
        Private itemIdField As String
        Private displayNameField As String
        Private departmentField As RecordRef
        Private classField As RecordRef
        Private locationField As RecordRef
        Private offerSupportField As Boolean
        Private offerSupportFieldSpecified As Boolean
        Private salesDescriptionField As String
        Private weightField As Double
        Private weightFieldSpecified As Boolean
        Private weightUnitField As ItemWeightUnit
        Private weightUnitFieldSpecified As Boolean
        Private pricesIncludeTaxField As Boolean
        Private pricesIncludeTaxFieldSpecified As Boolean
        Private pricingMatrixField As PricingMatrix
        Private storeDisplayThumbnailField As RecordRef
        Private storeDisplayImageField As RecordRef
        Private storeDetailedDescriptionField As String
        Private pageTitleField As String
        Private metaTagHtmlField As String
        Private searchKeywordsField As String
        Private isOnlineField As Boolean
        Private isOnlineFieldSpecified As Boolean
        Private customFieldListField() As CustomFieldRef
        Private internalIdField As String
        Private externalIdField As String
        
        Public Property salesTaxCode() As RecordRef
            Get
                Return Me.salesTaxCodeField
            End Get
            Set
                Me.salesTaxCodeField = value
            End Set
        End Property
        
        Public Property incomeAccount() As RecordRef
            Get
                Return Me.incomeAccountField
            End Get
            Set
                Me.incomeAccountField = value
            End Set
        End Property
        
        Public Property itemId() As String
            Get
                Return Me.itemIdField
            End Get
            Set
                Me.itemIdField = value
            End Set
        End Property
        
        Public Property displayName() As String
            Get
                Return Me.displayNameField
            End Get
            Set
                Me.displayNameField = value
            End Set
        End Property
        
        Public Property department() As RecordRef
            Get
                Return Me.departmentField
            End Get
            Set
                Me.departmentField = value
            End Set
        End Property
        
        Public Property [class]() As RecordRef
            Get
                Return Me.classField
            End Get
            Set
                Me.classField = value
            End Set
        End Property
        
        Public Property location() As RecordRef
            Get
                Return Me.locationField
            End Get
            Set
                Me.locationField = value
            End Set
        End Property
        
        Public Property offerSupport() As Boolean
            Get
                Return Me.offerSupportField
            End Get
            Set
                Me.offerSupportField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property offerSupportSpecified() As Boolean
            Get
                Return Me.offerSupportFieldSpecified
            End Get
            Set
                Me.offerSupportFieldSpecified = value
            End Set
        End Property
        
        Public Property salesDescription() As String
            Get
                Return Me.salesDescriptionField
            End Get
            Set
                Me.salesDescriptionField = value
            End Set
        End Property
        
        Public Property weight() As Double
            Get
                Return Me.weightField
            End Get
            Set
                Me.weightField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property weightSpecified() As Boolean
            Get
                Return Me.weightFieldSpecified
            End Get
            Set
                Me.weightFieldSpecified = value
            End Set
        End Property
        
        Public Property weightUnit() As ItemWeightUnit
            Get
                Return Me.weightUnitField
            End Get
            Set
                Me.weightUnitField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property weightUnitSpecified() As Boolean
            Get
                Return Me.weightUnitFieldSpecified
            End Get
            Set
                Me.weightUnitFieldSpecified = value
            End Set
        End Property
        
        Public Property pricesIncludeTax() As Boolean
            Get
                Return Me.pricesIncludeTaxField
            End Get
            Set
                Me.pricesIncludeTaxField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property pricesIncludeTaxSpecified() As Boolean
            Get
                Return Me.pricesIncludeTaxFieldSpecified
            End Get
            Set
                Me.pricesIncludeTaxFieldSpecified = value
            End Set
        End Property
        
        Public Property pricingMatrix() As PricingMatrix
            Get
                Return Me.pricingMatrixField
            End Get
            Set
                Me.pricingMatrixField = value
            End Set
        End Property
        
        Public Property storeDisplayThumbnail() As RecordRef
            Get
                Return Me.storeDisplayThumbnailField
            End Get
            Set
                Me.storeDisplayThumbnailField = value
            End Set
        End Property
        
        Public Property storeDisplayImage() As RecordRef
            Get
                Return Me.storeDisplayImageField
            End Get
            Set
                Me.storeDisplayImageField = value
            End Set
        End Property
        
        Public Property storeDetailedDescription() As String
            Get
                Return Me.storeDetailedDescriptionField
            End Get
            Set
                Me.storeDetailedDescriptionField = value
            End Set
        End Property
        
        Public Property pageTitle() As String
            Get
                Return Me.pageTitleField
            End Get
            Set
                Me.pageTitleField = value
            End Set
        End Property
        
        Public Property metaTagHtml() As String
            Get
                Return Me.metaTagHtmlField
            End Get
            Set
                Me.metaTagHtmlField = value
            End Set
        End Property
        
        Public Property searchKeywords() As String
            Get
                Return Me.searchKeywordsField
            End Get
            Set
                Me.searchKeywordsField = value
            End Set
        End Property
        
        Public Property isOnline() As Boolean
            Get
                Return Me.isOnlineField
            End Get
            Set
                Me.isOnlineField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property isOnlineSpecified() As Boolean
            Get
                Return Me.isOnlineFieldSpecified
            End Get
            Set
                Me.isOnlineFieldSpecified = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlArrayItemAttribute("customField", [Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com", IsNullable:=false)>  _
        Public Property customFieldList() As CustomFieldRef()
            Get
                Return Me.customFieldListField
            End Get
            Set
                Me.customFieldListField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property internalId() As String
            Get
                Return Me.internalIdField
            End Get
            Set
                Me.internalIdField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property externalId() As String
            Get
                Return Me.externalIdField
            End Get
            Set
                Me.externalIdField = value
            End Set
        End Property
        Private storeDisplayNameField As String
        Private storeDescriptionField As String
        Private lastModifiedDateField As Date
        Private lastModifiedDateFieldSpecified As Boolean
        Private minimumQuantityField As Long
        Private minimumQuantityFieldSpecified As Boolean
        Private isSpecialOrderItemField As Boolean
        Private isSpecialOrderItemFieldSpecified As Boolean
        Private isDropShipItemField As Boolean
        Private isDropShipItemFieldSpecified As Boolean
        Private quantityPricingScheduleField As RecordRef
        
        Public Property storeDisplayName() As String
            Get
                Return Me.storeDisplayNameField
            End Get
            Set
                Me.storeDisplayNameField = value
            End Set
        End Property
        
        Public Property storeDescription() As String
            Get
                Return Me.storeDescriptionField
            End Get
            Set
                Me.storeDescriptionField = value
            End Set
        End Property
        
        Public Property lastModifiedDate() As Date
            Get
                Return Me.lastModifiedDateField
            End Get
            Set
                Me.lastModifiedDateField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property lastModifiedDateSpecified() As Boolean
            Get
                Return Me.lastModifiedDateFieldSpecified
            End Get
            Set
                Me.lastModifiedDateFieldSpecified = value
            End Set
        End Property
        
        Public Property minimumQuantity() As Long
            Get
                Return Me.minimumQuantityField
            End Get
            Set
                Me.minimumQuantityField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property minimumQuantitySpecified() As Boolean
            Get
                Return Me.minimumQuantityFieldSpecified
            End Get
            Set
                Me.minimumQuantityFieldSpecified = value
            End Set
        End Property
        
        Public Property isSpecialOrderItem() As Boolean
            Get
                Return Me.isSpecialOrderItemField
            End Get
            Set
                Me.isSpecialOrderItemField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property isSpecialOrderItemSpecified() As Boolean
            Get
                Return Me.isSpecialOrderItemFieldSpecified
            End Get
            Set
                Me.isSpecialOrderItemFieldSpecified = value
            End Set
        End Property
        
        Public Property isDropShipItem() As Boolean
            Get
                Return Me.isDropShipItemField
            End Get
            Set
                Me.isDropShipItemField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property isDropShipItemSpecified() As Boolean
            Get
                Return Me.isDropShipItemFieldSpecified
            End Get
            Set
                Me.isDropShipItemFieldSpecified = value
            End Set
        End Property
        
        Public Property quantityPricingSchedule() As RecordRef
            Get
                Return Me.quantityPricingScheduleField
            End Get
            Set
                Me.quantityPricingScheduleField = value
            End Set
        End Property
        
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class OtherChargeSaleItem
        Inherits Record
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class SerializedInventoryItem
        Inherits Record
        
        Private purchaseTaxCodeField As RecordRef
        Private salesTaxCodeField As RecordRef
        Private incomeAccountField As RecordRef
        Private itemIdField As String
        Private displayNameField As String
        Private vendorNameField As String
        Private departmentField As RecordRef
        Private classField As RecordRef
        Private locationField As RecordRef
        Private offerSupportField As Boolean
        Private offerSupportFieldSpecified As Boolean
        Private useBinsField As Boolean
        Private useBinsFieldSpecified As Boolean
        Private salesDescriptionField As String
        Private weightField As Double
        Private weightFieldSpecified As Boolean
        Private weightUnitField As ItemWeightUnit
        Private weightUnitFieldSpecified As Boolean
        Private costField As Double
        Private lastPurchasePriceField As Double
        Private quantityReorderUnitsField As Double
        Private preferredLocationField As RecordRef
        Private trackLandedCostField As Boolean
        Private trackLandedCostFieldSpecified As Boolean
        Private supplyReplenishmentMethodField As RecordRef
        Private pricesIncludeTaxField As Boolean
        Private pricesIncludeTaxFieldSpecified As Boolean
        Private pricingMatrixField As PricingMatrix
        Private storeDisplayThumbnailField As RecordRef
        Private storeDisplayImageField As RecordRef
        Private storeDetailedDescriptionField As String
        Private pageTitleField As String
        Private metaTagHtmlField As String
        Private searchKeywordsField As String
        Private isOnlineField As Boolean
        Private isOnlineFieldSpecified As Boolean
        Private itemVendorListField As ItemVendorList
        Private vendorField As RecordRef
        Private binNumberListField As InventoryItemBinNumberList
        Private internalIdField As String
        Private externalIdField As String
        Private customFieldListField() As CustomFieldRef
        
        Public Property purchaseTaxCode() As RecordRef
            Get
                Return Me.purchaseTaxCodeField
            End Get
            Set
                Me.purchaseTaxCodeField = value
            End Set
        End Property
        
        Public Property salesTaxCode() As RecordRef
            Get
                Return Me.salesTaxCodeField
            End Get
            Set
                Me.salesTaxCodeField = value
            End Set
        End Property
        
        Public Property incomeAccount() As RecordRef
            Get
                Return Me.incomeAccountField
            End Get
            Set
                Me.incomeAccountField = value
            End Set
        End Property
        
        Public Property itemId() As String
            Get
                Return Me.itemIdField
            End Get
            Set
                Me.itemIdField = value
            End Set
        End Property
        
        Public Property displayName() As String
            Get
                Return Me.displayNameField
            End Get
            Set
                Me.displayNameField = value
            End Set
        End Property
        
        Public Property vendorName() As String
            Get
                Return Me.vendorNameField
            End Get
            Set
                Me.vendorNameField = value
            End Set
        End Property
        
        Public Property department() As RecordRef
            Get
                Return Me.departmentField
            End Get
            Set
                Me.departmentField = value
            End Set
        End Property
        
        Public Property [class]() As RecordRef
            Get
                Return Me.classField
            End Get
            Set
                Me.classField = value
            End Set
        End Property
        
        Public Property location() As RecordRef
            Get
                Return Me.locationField
            End Get
            Set
                Me.locationField = value
            End Set
        End Property
        
        Public Property offerSupport() As Boolean
            Get
                Return Me.offerSupportField
            End Get
            Set
                Me.offerSupportField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property offerSupportSpecified() As Boolean
            Get
                Return Me.offerSupportFieldSpecified
            End Get
            Set
                Me.offerSupportFieldSpecified = value
            End Set
        End Property
        
        Public Property useBins() As Boolean
            Get
                Return Me.useBinsField
            End Get
            Set
                Me.useBinsField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property useBinsSpecified() As Boolean
            Get
                Return Me.useBinsFieldSpecified
            End Get
            Set
                Me.useBinsFieldSpecified = value
            End Set
        End Property
        
        Public Property salesDescription() As String
            Get
                Return Me.salesDescriptionField
            End Get
            Set
                Me.salesDescriptionField = value
            End Set
        End Property
        
        Public Property weight() As Double
            Get
                Return Me.weightField
            End Get
            Set
                Me.weightField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property weightSpecified() As Boolean
            Get
                Return Me.weightFieldSpecified
            End Get
            Set
                Me.weightFieldSpecified = value
            End Set
        End Property
        
        Public Property weightUnit() As ItemWeightUnit
            Get
                Return Me.weightUnitField
            End Get
            Set
                Me.weightUnitField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property weightUnitSpecified() As Boolean
            Get
                Return Me.weightUnitFieldSpecified
            End Get
            Set
                Me.weightUnitFieldSpecified = value
            End Set
        End Property
        
        Public Property cost() As Double
            Get
                Return Me.costField
            End Get
            Set
                Me.costField = value
            End Set
        End Property
        
        Public Property lastPurchasePrice() As Double
            Get
                Return Me.lastPurchasePriceField
            End Get
            Set
                Me.lastPurchasePriceField = value
            End Set
        End Property
        
        Public Property quantityReorderUnits() As Double
            Get
                Return Me.quantityReorderUnitsField
            End Get
            Set
                Me.quantityReorderUnitsField = value
            End Set
        End Property
        
        Public Property preferredLocation() As RecordRef
            Get
                Return Me.preferredLocationField
            End Get
            Set
                Me.preferredLocationField = value
            End Set
        End Property
        
        Public Property trackLandedCost() As Boolean
            Get
                Return Me.trackLandedCostField
            End Get
            Set
                Me.trackLandedCostField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property trackLandedCostSpecified() As Boolean
            Get
                Return Me.trackLandedCostFieldSpecified
            End Get
            Set
                Me.trackLandedCostFieldSpecified = value
            End Set
        End Property
        
        Public Property supplyReplenishmentMethod() As RecordRef
            Get
                Return Me.supplyReplenishmentMethodField
            End Get
            Set
                Me.supplyReplenishmentMethodField = value
            End Set
        End Property
        
        Public Property pricesIncludeTax() As Boolean
            Get
                Return Me.pricesIncludeTaxField
            End Get
            Set
                Me.pricesIncludeTaxField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property pricesIncludeTaxSpecified() As Boolean
            Get
                Return Me.pricesIncludeTaxFieldSpecified
            End Get
            Set
                Me.pricesIncludeTaxFieldSpecified = value
            End Set
        End Property
        
        Public Property pricingMatrix() As PricingMatrix
            Get
                Return Me.pricingMatrixField
            End Get
            Set
                Me.pricingMatrixField = value
            End Set
        End Property
        
        Public Property storeDisplayThumbnail() As RecordRef
            Get
                Return Me.storeDisplayThumbnailField
            End Get
            Set
                Me.storeDisplayThumbnailField = value
            End Set
        End Property
        
        Public Property storeDisplayImage() As RecordRef
            Get
                Return Me.storeDisplayImageField
            End Get
            Set
                Me.storeDisplayImageField = value
            End Set
        End Property
        
        Public Property storeDetailedDescription() As String
            Get
                Return Me.storeDetailedDescriptionField
            End Get
            Set
                Me.storeDetailedDescriptionField = value
            End Set
        End Property
        
        Public Property pageTitle() As String
            Get
                Return Me.pageTitleField
            End Get
            Set
                Me.pageTitleField = value
            End Set
        End Property
        
        Public Property metaTagHtml() As String
            Get
                Return Me.metaTagHtmlField
            End Get
            Set
                Me.metaTagHtmlField = value
            End Set
        End Property
        
        Public Property searchKeywords() As String
            Get
                Return Me.searchKeywordsField
            End Get
            Set
                Me.searchKeywordsField = value
            End Set
        End Property
        
        Public Property isOnline() As Boolean
            Get
                Return Me.isOnlineField
            End Get
            Set
                Me.isOnlineField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property isOnlineSpecified() As Boolean
            Get
                Return Me.isOnlineFieldSpecified
            End Get
            Set
                Me.isOnlineFieldSpecified = value
            End Set
        End Property
        
        Public Property itemVendorList() As ItemVendorList
            Get
                Return Me.itemVendorListField
            End Get
            Set
                Me.itemVendorListField = value
            End Set
        End Property
        
        Public Property vendor() As RecordRef
            Get
                Return Me.vendorField
            End Get
            Set
                Me.vendorField = value
            End Set
        End Property
        
        Public Property binNumberList() As InventoryItemBinNumberList
            Get
                Return Me.binNumberListField
            End Get
            Set
                Me.binNumberListField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlArrayItemAttribute("customField", [Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com", IsNullable:=false)>  _
        Public Property customFieldList() As CustomFieldRef()
            Get
                Return Me.customFieldListField
            End Get
            Set
                Me.customFieldListField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property internalId() As String
            Get
                Return Me.internalIdField
            End Get
            Set
                Me.internalIdField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property externalId() As String
            Get
                Return Me.externalIdField
            End Get
            Set
                Me.externalIdField = value
            End Set
        End Property
        Private storeDisplayNameField As String
        Private storeDescriptionField As String
        Private lastModifiedDateField As Date
        Private lastModifiedDateFieldSpecified As Boolean
        Private minimumQuantityField As Long
        Private minimumQuantityFieldSpecified As Boolean
        Private isSpecialOrderItemField As Boolean
        Private isSpecialOrderItemFieldSpecified As Boolean
        Private isDropShipItemField As Boolean
        Private isDropShipItemFieldSpecified As Boolean
        Private quantityPricingScheduleField As RecordRef
        
        Public Property storeDisplayName() As String
            Get
                Return Me.storeDisplayNameField
            End Get
            Set
                Me.storeDisplayNameField = value
            End Set
        End Property
        
        Public Property storeDescription() As String
            Get
                Return Me.storeDescriptionField
            End Get
            Set
                Me.storeDescriptionField = value
            End Set
        End Property
        
        Public Property lastModifiedDate() As Date
            Get
                Return Me.lastModifiedDateField
            End Get
            Set
                Me.lastModifiedDateField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property lastModifiedDateSpecified() As Boolean
            Get
                Return Me.lastModifiedDateFieldSpecified
            End Get
            Set
                Me.lastModifiedDateFieldSpecified = value
            End Set
        End Property
        
        Public Property minimumQuantity() As Long
            Get
                Return Me.minimumQuantityField
            End Get
            Set
                Me.minimumQuantityField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property minimumQuantitySpecified() As Boolean
            Get
                Return Me.minimumQuantityFieldSpecified
            End Get
            Set
                Me.minimumQuantityFieldSpecified = value
            End Set
        End Property
        
        Public Property isSpecialOrderItem() As Boolean
            Get
                Return Me.isSpecialOrderItemField
            End Get
            Set
                Me.isSpecialOrderItemField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property isSpecialOrderItemSpecified() As Boolean
            Get
                Return Me.isSpecialOrderItemFieldSpecified
            End Get
            Set
                Me.isSpecialOrderItemFieldSpecified = value
            End Set
        End Property
        
        Public Property isDropShipItem() As Boolean
            Get
                Return Me.isDropShipItemField
            End Get
            Set
                Me.isDropShipItemField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property isDropShipItemSpecified() As Boolean
            Get
                Return Me.isDropShipItemFieldSpecified
            End Get
            Set
                Me.isDropShipItemFieldSpecified = value
            End Set
        End Property
        
        Public Property quantityPricingSchedule() As RecordRef
            Get
                Return Me.quantityPricingScheduleField
            End Get
            Set
                Me.quantityPricingScheduleField = value
            End Set
        End Property
        
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class SalesTaxItem
        Inherits Record
        
        Private itemIdField As String
        Private displayNameField As String
        Private rateField As String
        Private exportField As Boolean
        Private internalIdField As String
        Private externalIdField As String
        
        Public Property itemId() As String
            Get
                Return Me.itemIdField
            End Get
            Set
                Me.itemIdField = value
            End Set
        End Property
        
        Public Property displayName() As String
            Get
                Return Me.displayNameField
            End Get
            Set
                Me.displayNameField = value
            End Set
        End Property
        
        Public Property rate() As String
            Get
                Return Me.rateField
            End Get
            Set
                Me.rateField = value
            End Set
        End Property
        
        Public Property export() As Boolean
            Get
                Return Me.exportField
            End Get
            Set
                Me.exportField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property internalId() As String
            Get
                Return Me.internalIdField
            End Get
            Set
                Me.internalIdField = value
            End Set
        End Property
        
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
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class InventoryNumber
        Inherits Record
        
        Private inventoryNumberField As String
        Private itemField As RecordRef
        Private locationsListField As InventoryNumberLocationsList
        Private internalIdField As String
        Private externalIdField As String
        
        Public Property inventoryNumber() As String
            Get
                Return Me.inventoryNumberField
            End Get
            Set
                Me.inventoryNumberField = value
            End Set
        End Property
        
        Public Property item() As RecordRef
            Get
                Return Me.itemField
            End Get
            Set
                Me.itemField = value
            End Set
        End Property
        
        Public Property locationsList() As InventoryNumberLocationsList
            Get
                Return Me.locationsListField
            End Get
            Set
                Me.locationsListField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property internalId() As String
            Get
                Return Me.internalIdField
            End Get
            Set
                Me.internalIdField = value
            End Set
        End Property
        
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
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class InventoryNumberLocationsList
        
        Private locationsField() As InventoryNumberLocations
        
        <System.Xml.Serialization.XmlElementAttribute("locations")>  _
        Public Property locations() As InventoryNumberLocations()
            Get
                Return Me.locationsField
            End Get
            Set
                Me.locationsField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class InventoryNumberLocations
        
        Private locationField As RecordRef
        
        Public Property location() As RecordRef
            Get
                Return Me.locationField
            End Get
            Set
                Me.locationField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class ItemSearch
        Inherits SearchRecord
        
        Private basicField As ItemSearchBasic
        
        Public Property basic() As ItemSearchBasic
            Get
                Return Me.basicField
            End Get
            Set
                Me.basicField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class ClassTranslationList
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class ExpenseCategoryRates
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class ItemMember
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class LotNumberedInventoryItemLocations
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class PresentationItem
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class PresentationItemList
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class ServiceResaleItemHierarchyVersionsList
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class SiteCategoryList
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class Translation
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:website_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class SiteCategory
        Inherits Record
        
        Private internalIdField As String
        Private externalIdField As String
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property internalId() As String
            Get
                Return Me.internalIdField
            End Get
            Set
                Me.internalIdField = value
            End Set
        End Property
        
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
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:sales_2023_2.transactions.webservices.netsuite.com")>  _
    Partial Public Class SalesOrder
        Inherits Record
        
        Private createdDateField As Date
        Private entityField As RecordRef
        Private tranDateField As Date
        Private tranDateFieldSpecified As Boolean
        Private tranIdField As String
        Private sourceField As String
        Private orderStatusField As SalesOrderOrderStatus
        Private orderStatusFieldSpecified As Boolean
        Private otherRefNumField As String
        Private memoField As String
        Private salesEffectiveDateField As Date
        Private salesEffectiveDateFieldSpecified As Boolean
        Private salesRepField As RecordRef
        Private emailField As String
        Private toBePrintedField As Boolean
        Private toBePrintedFieldSpecified As Boolean
        Private toBeEmailedField As Boolean
        Private toBeEmailedFieldSpecified As Boolean
        Private billingAddressField As Address
        Private shipMethodField As RecordRef
        Private shippingTaxCodeField As RecordRef
        Private shippingTax1RateField As Double
        Private shippingAddressField As Address
        Private actualShipDateField As Date
        Private paymentMethodField As RecordRef
        Private subTotalField As Double
        Private taxItemField As RecordRef
        Private taxTotalField As Double
        Private totalField As Double
        Private termsField As RecordRef
        Private shippingCostField As Double
        Private shippingCostFieldSpecified As Boolean
        Private departmentField As RecordRef
        Private classField As RecordRef
        Private itemListField As SalesOrderItemList
        Private customFieldListField() As CustomFieldRef
        Private internalIdField As String
        Private externalIdField As String
        
        Public Property createdDate() As Date
            Get
                Return Me.createdDateField
            End Get
            Set
                Me.createdDateField = value
            End Set
        End Property
        
        Public Property entity() As RecordRef
            Get
                Return Me.entityField
            End Get
            Set
                Me.entityField = value
            End Set
        End Property
        
        Public Property tranDate() As Date
            Get
                Return Me.tranDateField
            End Get
            Set
                Me.tranDateField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property tranDateSpecified() As Boolean
            Get
                Return Me.tranDateFieldSpecified
            End Get
            Set
                Me.tranDateFieldSpecified = value
            End Set
        End Property
        
        Public Property tranId() As String
            Get
                Return Me.tranIdField
            End Get
            Set
                Me.tranIdField = value
            End Set
        End Property
        
        Public Property source() As String
            Get
                Return Me.sourceField
            End Get
            Set
                Me.sourceField = value
            End Set
        End Property
        
        Public Property orderStatus() As SalesOrderOrderStatus
            Get
                Return Me.orderStatusField
            End Get
            Set
                Me.orderStatusField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property orderStatusSpecified() As Boolean
            Get
                Return Me.orderStatusFieldSpecified
            End Get
            Set
                Me.orderStatusFieldSpecified = value
            End Set
        End Property
        
        Public Property otherRefNum() As String
            Get
                Return Me.otherRefNumField
            End Get
            Set
                Me.otherRefNumField = value
            End Set
        End Property
        
        Public Property memo() As String
            Get
                Return Me.memoField
            End Get
            Set
                Me.memoField = value
            End Set
        End Property
        
        Public Property salesEffectiveDate() As Date
            Get
                Return Me.salesEffectiveDateField
            End Get
            Set
                Me.salesEffectiveDateField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property salesEffectiveDateSpecified() As Boolean
            Get
                Return Me.salesEffectiveDateFieldSpecified
            End Get
            Set
                Me.salesEffectiveDateFieldSpecified = value
            End Set
        End Property
        
        Public Property salesRep() As RecordRef
            Get
                Return Me.salesRepField
            End Get
            Set
                Me.salesRepField = value
            End Set
        End Property
        
        Public Property email() As String
            Get
                Return Me.emailField
            End Get
            Set
                Me.emailField = value
            End Set
        End Property
        
        Public Property toBePrinted() As Boolean
            Get
                Return Me.toBePrintedField
            End Get
            Set
                Me.toBePrintedField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property toBePrintedSpecified() As Boolean
            Get
                Return Me.toBePrintedFieldSpecified
            End Get
            Set
                Me.toBePrintedFieldSpecified = value
            End Set
        End Property
        
        Public Property toBeEmailed() As Boolean
            Get
                Return Me.toBeEmailedField
            End Get
            Set
                Me.toBeEmailedField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property toBeEmailedSpecified() As Boolean
            Get
                Return Me.toBeEmailedFieldSpecified
            End Get
            Set
                Me.toBeEmailedFieldSpecified = value
            End Set
        End Property
        
        Public Property billingAddress() As Address
            Get
                Return Me.billingAddressField
            End Get
            Set
                Me.billingAddressField = value
            End Set
        End Property
        
        Public Property shipMethod() As RecordRef
            Get
                Return Me.shipMethodField
            End Get
            Set
                Me.shipMethodField = value
            End Set
        End Property
        
        Public Property shippingTaxCode() As RecordRef
            Get
                Return Me.shippingTaxCodeField
            End Get
            Set
                Me.shippingTaxCodeField = value
            End Set
        End Property
        
        Public Property shippingTax1Rate() As Double
            Get
                Return Me.shippingTax1RateField
            End Get
            Set
                Me.shippingTax1RateField = value
            End Set
        End Property
        
        Public Property shippingAddress() As Address
            Get
                Return Me.shippingAddressField
            End Get
            Set
                Me.shippingAddressField = value
            End Set
        End Property
        
        Public Property actualShipDate() As Date
            Get
                Return Me.actualShipDateField
            End Get
            Set
                Me.actualShipDateField = value
            End Set
        End Property
        
        Public Property paymentMethod() As RecordRef
            Get
                Return Me.paymentMethodField
            End Get
            Set
                Me.paymentMethodField = value
            End Set
        End Property
        
        Public Property subTotal() As Double
            Get
                Return Me.subTotalField
            End Get
            Set
                Me.subTotalField = value
            End Set
        End Property
        
        Public Property taxItem() As RecordRef
            Get
                Return Me.taxItemField
            End Get
            Set
                Me.taxItemField = value
            End Set
        End Property
        
        Public Property taxTotal() As Double
            Get
                Return Me.taxTotalField
            End Get
            Set
                Me.taxTotalField = value
            End Set
        End Property
        
        Public Property total() As Double
            Get
                Return Me.totalField
            End Get
            Set
                Me.totalField = value
            End Set
        End Property
        
        Public Property terms() As RecordRef
            Get
                Return Me.termsField
            End Get
            Set
                Me.termsField = value
            End Set
        End Property
        
        Public Property shippingCost() As Double
            Get
                Return Me.shippingCostField
            End Get
            Set
                Me.shippingCostField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property shippingCostSpecified() As Boolean
            Get
                Return Me.shippingCostFieldSpecified
            End Get
            Set
                Me.shippingCostFieldSpecified = value
            End Set
        End Property
        
        Public Property department() As RecordRef
            Get
                Return Me.departmentField
            End Get
            Set
                Me.departmentField = value
            End Set
        End Property
        
        Public Property [class]() As RecordRef
            Get
                Return Me.classField
            End Get
            Set
                Me.classField = value
            End Set
        End Property
        
        Public Property itemList() As SalesOrderItemList
            Get
                Return Me.itemListField
            End Get
            Set
                Me.itemListField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlArrayItemAttribute("customField", [Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com", IsNullable:=false)>  _
        Public Property customFieldList() As CustomFieldRef()
            Get
                Return Me.customFieldListField
            End Get
            Set
                Me.customFieldListField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property internalId() As String
            Get
                Return Me.internalIdField
            End Get
            Set
                Me.internalIdField = value
            End Set
        End Property
        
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
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:sales_2023_2.transactions.webservices.netsuite.com")>  _
    Partial Public Class SalesOrderItemList
        
        Private itemField() As SalesOrderItem
        
        <System.Xml.Serialization.XmlElementAttribute("item")>  _
        Public Property item() As SalesOrderItem()
            Get
                Return Me.itemField
            End Get
            Set
                Me.itemField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:sales_2023_2.transactions.webservices.netsuite.com")>  _
    Partial Public Class SalesOrderItem
        
        Private itemField As RecordRef
        Private quantityField As Double
        Private quantityFieldSpecified As Boolean
        Private quantityCommittedField As Double
        Private quantityCommittedFieldSpecified As Boolean
        Private descriptionField As String
        Private priceField As RecordRef
        Private rateField As String
        Private amountField As Double
        Private amountFieldSpecified As Boolean
        Private vsoePriceField As Double
        Private vsoePriceFieldSpecified As Boolean
        Private taxCodeField As RecordRef
        Private taxAmountField As Double
        Private taxAmountFieldSpecified As Boolean
        Private grossAmtField As Double
        Private grossAmtFieldSpecified As Boolean
        
        Public Property item() As RecordRef
            Get
                Return Me.itemField
            End Get
            Set
                Me.itemField = value
            End Set
        End Property
        
        Public Property quantity() As Double
            Get
                Return Me.quantityField
            End Get
            Set
                Me.quantityField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property quantitySpecified() As Boolean
            Get
                Return Me.quantityFieldSpecified
            End Get
            Set
                Me.quantityFieldSpecified = value
            End Set
        End Property
        
        Public Property quantityCommitted() As Double
            Get
                Return Me.quantityCommittedField
            End Get
            Set
                Me.quantityCommittedField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property quantityCommittedSpecified() As Boolean
            Get
                Return Me.quantityCommittedFieldSpecified
            End Get
            Set
                Me.quantityCommittedFieldSpecified = value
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
        
        Public Property price() As RecordRef
            Get
                Return Me.priceField
            End Get
            Set
                Me.priceField = value
            End Set
        End Property
        
        Public Property rate() As String
            Get
                Return Me.rateField
            End Get
            Set
                Me.rateField = value
            End Set
        End Property
        
        Public Property amount() As Double
            Get
                Return Me.amountField
            End Get
            Set
                Me.amountField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property amountSpecified() As Boolean
            Get
                Return Me.amountFieldSpecified
            End Get
            Set
                Me.amountFieldSpecified = value
            End Set
        End Property
        
        Public Property vsoePrice() As Double
            Get
                Return Me.vsoePriceField
            End Get
            Set
                Me.vsoePriceField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property vsoePriceSpecified() As Boolean
            Get
                Return Me.vsoePriceFieldSpecified
            End Get
            Set
                Me.vsoePriceFieldSpecified = value
            End Set
        End Property
        
        Public Property taxCode() As RecordRef
            Get
                Return Me.taxCodeField
            End Get
            Set
                Me.taxCodeField = value
            End Set
        End Property
        
        Public Property taxAmount() As Double
            Get
                Return Me.taxAmountField
            End Get
            Set
                Me.taxAmountField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property taxAmountSpecified() As Boolean
            Get
                Return Me.taxAmountFieldSpecified
            End Get
            Set
                Me.taxAmountFieldSpecified = value
            End Set
        End Property
        
        Public Property grossAmt() As Double
            Get
                Return Me.grossAmtField
            End Get
            Set
                Me.grossAmtField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property grossAmtSpecified() As Boolean
            Get
                Return Me.grossAmtFieldSpecified
            End Get
            Set
                Me.grossAmtFieldSpecified = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:sales_2023_2.transactions.webservices.netsuite.com")>  _
    Partial Public Class Invoice
        Inherits Record
        
        Private createdDateField As Date
        Private lastModifiedDateField As Date
        Private lastModifiedDateFieldSpecified As Boolean
        Private entityField As RecordRef
        Private tranDateField As Date
        Private tranDateFieldSpecified As Boolean
        Private tranIdField As String
        Private sourceField As String
        Private createdFromField As RecordRef
        Private otherRefNumField As String
        Private emailField As String
        Private toBePrintedField As Boolean
        Private toBeEmailedField As Boolean
        Private toBeEmailedFieldSpecified As Boolean
        Private billingAddressField As Address
        Private shippingAddressField As Address
        Private shipIsResidentialField As Boolean
        Private shipIsResidentialFieldSpecified As Boolean
        Private shipMethodField As RecordRef
        Private shippingTax1RateField As Double
        Private shippingTax1RateFieldSpecified As Boolean
        Private linkedTrackingNumbersField As String
        Private subTotalField As Double
        Private subTotalFieldSpecified As Boolean
        Private discountTotalField As Double
        Private discountTotalFieldSpecified As Boolean
        Private altShippingCostField As Double
        Private altShippingCostFieldSpecified As Boolean
        Private giftCertAppliedField As Double
        Private giftCertAppliedFieldSpecified As Boolean
        Private totalCostEstimateField As Double
        Private totalCostEstimateFieldSpecified As Boolean
        Private estGrossProfitField As Double
        Private estGrossProfitFieldSpecified As Boolean
        Private estGrossProfitPercentField As Double
        Private estGrossProfitPercentFieldSpecified As Boolean
        Private itemListField As InvoiceItemList
        Private shipGroupListField As InvoiceShipGroupList
        Private customFieldListField() As CustomFieldRef
        Private internalIdField As String
        Private externalIdField As String
        
        Public Property createdDate() As Date
            Get
                Return Me.createdDateField
            End Get
            Set
                Me.createdDateField = value
            End Set
        End Property
        
        Public Property lastModifiedDate() As Date
            Get
                Return Me.lastModifiedDateField
            End Get
            Set
                Me.lastModifiedDateField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property lastModifiedDateSpecified() As Boolean
            Get
                Return Me.lastModifiedDateFieldSpecified
            End Get
            Set
                Me.lastModifiedDateFieldSpecified = value
            End Set
        End Property
        
        Public Property entity() As RecordRef
            Get
                Return Me.entityField
            End Get
            Set
                Me.entityField = value
            End Set
        End Property
        
        Public Property tranDate() As Date
            Get
                Return Me.tranDateField
            End Get
            Set
                Me.tranDateField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property tranDateSpecified() As Boolean
            Get
                Return Me.tranDateFieldSpecified
            End Get
            Set
                Me.tranDateFieldSpecified = value
            End Set
        End Property
        
        Public Property tranId() As String
            Get
                Return Me.tranIdField
            End Get
            Set
                Me.tranIdField = value
            End Set
        End Property
        
        Public Property source() As String
            Get
                Return Me.sourceField
            End Get
            Set
                Me.sourceField = value
            End Set
        End Property
        
        Public Property createdFrom() As RecordRef
            Get
                Return Me.createdFromField
            End Get
            Set
                Me.createdFromField = value
            End Set
        End Property
        
        Public Property otherRefNum() As String
            Get
                Return Me.otherRefNumField
            End Get
            Set
                Me.otherRefNumField = value
            End Set
        End Property
        
        Public Property email() As String
            Get
                Return Me.emailField
            End Get
            Set
                Me.emailField = value
            End Set
        End Property
        
        Public Property toBePrinted() As Boolean
            Get
                Return Me.toBePrintedField
            End Get
            Set
                Me.toBePrintedField = value
            End Set
        End Property
        
        Public Property toBeEmailed() As Boolean
            Get
                Return Me.toBeEmailedField
            End Get
            Set
                Me.toBeEmailedField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property toBeEmailedSpecified() As Boolean
            Get
                Return Me.toBeEmailedFieldSpecified
            End Get
            Set
                Me.toBeEmailedFieldSpecified = value
            End Set
        End Property
        
        Public Property billingAddress() As Address
            Get
                Return Me.billingAddressField
            End Get
            Set
                Me.billingAddressField = value
            End Set
        End Property
        
        Public Property shippingAddress() As Address
            Get
                Return Me.shippingAddressField
            End Get
            Set
                Me.shippingAddressField = value
            End Set
        End Property
        
        Public Property shipIsResidential() As Boolean
            Get
                Return Me.shipIsResidentialField
            End Get
            Set
                Me.shipIsResidentialField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property shipIsResidentialSpecified() As Boolean
            Get
                Return Me.shipIsResidentialFieldSpecified
            End Get
            Set
                Me.shipIsResidentialFieldSpecified = value
            End Set
        End Property
        
        Public Property shipMethod() As RecordRef
            Get
                Return Me.shipMethodField
            End Get
            Set
                Me.shipMethodField = value
            End Set
        End Property
        
        Public Property shippingTax1Rate() As Double
            Get
                Return Me.shippingTax1RateField
            End Get
            Set
                Me.shippingTax1RateField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property shippingTax1RateSpecified() As Boolean
            Get
                Return Me.shippingTax1RateFieldSpecified
            End Get
            Set
                Me.shippingTax1RateFieldSpecified = value
            End Set
        End Property
        
        Public Property linkedTrackingNumbers() As String
            Get
                Return Me.linkedTrackingNumbersField
            End Get
            Set
                Me.linkedTrackingNumbersField = value
            End Set
        End Property
        
        Public Property subTotal() As Double
            Get
                Return Me.subTotalField
            End Get
            Set
                Me.subTotalField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property subTotalSpecified() As Boolean
            Get
                Return Me.subTotalFieldSpecified
            End Get
            Set
                Me.subTotalFieldSpecified = value
            End Set
        End Property
        
        Public Property discountTotal() As Double
            Get
                Return Me.discountTotalField
            End Get
            Set
                Me.discountTotalField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property discountTotalSpecified() As Boolean
            Get
                Return Me.discountTotalFieldSpecified
            End Get
            Set
                Me.discountTotalFieldSpecified = value
            End Set
        End Property
        
        Public Property altShippingCost() As Double
            Get
                Return Me.altShippingCostField
            End Get
            Set
                Me.altShippingCostField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property altShippingCostSpecified() As Boolean
            Get
                Return Me.altShippingCostFieldSpecified
            End Get
            Set
                Me.altShippingCostFieldSpecified = value
            End Set
        End Property
        
        Public Property giftCertApplied() As Double
            Get
                Return Me.giftCertAppliedField
            End Get
            Set
                Me.giftCertAppliedField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property giftCertAppliedSpecified() As Boolean
            Get
                Return Me.giftCertAppliedFieldSpecified
            End Get
            Set
                Me.giftCertAppliedFieldSpecified = value
            End Set
        End Property
        
        Public Property totalCostEstimate() As Double
            Get
                Return Me.totalCostEstimateField
            End Get
            Set
                Me.totalCostEstimateField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property totalCostEstimateSpecified() As Boolean
            Get
                Return Me.totalCostEstimateFieldSpecified
            End Get
            Set
                Me.totalCostEstimateFieldSpecified = value
            End Set
        End Property
        
        Public Property estGrossProfit() As Double
            Get
                Return Me.estGrossProfitField
            End Get
            Set
                Me.estGrossProfitField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property estGrossProfitSpecified() As Boolean
            Get
                Return Me.estGrossProfitFieldSpecified
            End Get
            Set
                Me.estGrossProfitFieldSpecified = value
            End Set
        End Property
        
        Public Property estGrossProfitPercent() As Double
            Get
                Return Me.estGrossProfitPercentField
            End Get
            Set
                Me.estGrossProfitPercentField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property estGrossProfitPercentSpecified() As Boolean
            Get
                Return Me.estGrossProfitPercentFieldSpecified
            End Get
            Set
                Me.estGrossProfitPercentFieldSpecified = value
            End Set
        End Property
        
        Public Property itemList() As InvoiceItemList
            Get
                Return Me.itemListField
            End Get
            Set
                Me.itemListField = value
            End Set
        End Property
        
        Public Property shipGroupList() As InvoiceShipGroupList
            Get
                Return Me.shipGroupListField
            End Get
            Set
                Me.shipGroupListField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlArrayItemAttribute("customField", [Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com", IsNullable:=false)>  _
        Public Property customFieldList() As CustomFieldRef()
            Get
                Return Me.customFieldListField
            End Get
            Set
                Me.customFieldListField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property internalId() As String
            Get
                Return Me.internalIdField
            End Get
            Set
                Me.internalIdField = value
            End Set
        End Property
        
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
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:sales_2023_2.transactions.webservices.netsuite.com")>  _
    Partial Public Class InvoiceItemList
        
        Private itemField() As InvoiceItem
        
        <System.Xml.Serialization.XmlElementAttribute("item")>  _
        Public Property item() As InvoiceItem()
            Get
                Return Me.itemField
            End Get
            Set
                Me.itemField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:sales_2023_2.transactions.webservices.netsuite.com")>  _
    Partial Public Class InvoiceItem
        
        Private itemField As RecordRef
        Private quantityField As Double
        Private quantityOnHandField As Double
        Private quantityOnHandFieldSpecified As Boolean
        Private quantityRemainingField As Double
        Private quantityRemainingFieldSpecified As Boolean
        Private inventoryDetailField As InventoryDetail
        Private amountField As Double
        Private amountFieldSpecified As Boolean
        Private taxAmountField As Double
        Private costEstimateTypeField As ItemCostEstimateType
        Private costEstimateTypeFieldSpecified As Boolean
        Private costEstimateField As Double
        Private costEstimateFieldSpecified As Boolean
        
        Public Property item() As RecordRef
            Get
                Return Me.itemField
            End Get
            Set
                Me.itemField = value
            End Set
        End Property
        
        Public Property quantity() As Double
            Get
                Return Me.quantityField
            End Get
            Set
                Me.quantityField = value
            End Set
        End Property
        
        Public Property quantityOnHand() As Double
            Get
                Return Me.quantityOnHandField
            End Get
            Set
                Me.quantityOnHandField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property quantityOnHandSpecified() As Boolean
            Get
                Return Me.quantityOnHandFieldSpecified
            End Get
            Set
                Me.quantityOnHandFieldSpecified = value
            End Set
        End Property
        
        Public Property quantityRemaining() As Double
            Get
                Return Me.quantityRemainingField
            End Get
            Set
                Me.quantityRemainingField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property quantityRemainingSpecified() As Boolean
            Get
                Return Me.quantityRemainingFieldSpecified
            End Get
            Set
                Me.quantityRemainingFieldSpecified = value
            End Set
        End Property
        
        Public Property inventoryDetail() As InventoryDetail
            Get
                Return Me.inventoryDetailField
            End Get
            Set
                Me.inventoryDetailField = value
            End Set
        End Property
        
        Public Property amount() As Double
            Get
                Return Me.amountField
            End Get
            Set
                Me.amountField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property amountSpecified() As Boolean
            Get
                Return Me.amountFieldSpecified
            End Get
            Set
                Me.amountFieldSpecified = value
            End Set
        End Property
        
        Public Property taxAmount() As Double
            Get
                Return Me.taxAmountField
            End Get
            Set
                Me.taxAmountField = value
            End Set
        End Property
        
        Public Property costEstimateType() As ItemCostEstimateType
            Get
                Return Me.costEstimateTypeField
            End Get
            Set
                Me.costEstimateTypeField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property costEstimateTypeSpecified() As Boolean
            Get
                Return Me.costEstimateTypeFieldSpecified
            End Get
            Set
                Me.costEstimateTypeFieldSpecified = value
            End Set
        End Property
        
        Public Property costEstimate() As Double
            Get
                Return Me.costEstimateField
            End Get
            Set
                Me.costEstimateField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property costEstimateSpecified() As Boolean
            Get
                Return Me.costEstimateFieldSpecified
            End Get
            Set
                Me.costEstimateFieldSpecified = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:sales_2023_2.transactions.webservices.netsuite.com")>  _
    Partial Public Class InvoiceShipGroupList
        
        Private shipGroupField() As TransactionShipGroup
        
        <System.Xml.Serialization.XmlElementAttribute("shipGroup")>  _
        Public Property shipGroup() As TransactionShipGroup()
            Get
                Return Me.shipGroupField
            End Get
            Set
                Me.shipGroupField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:sales_2023_2.transactions.webservices.netsuite.com")>  _
    Partial Public Class ItemFulfillment
        Inherits Record
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:sales_2023_2.transactions.webservices.netsuite.com")>  _
    Partial Public Class TransactionSearch
        Inherits SearchRecord
        
        Private basicField As TransactionSearchBasic
        
        Public Property basic() As TransactionSearchBasic
            Get
                Return Me.basicField
            End Get
            Set
                Me.basicField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:sales_2023_2.transactions.webservices.netsuite.com")>  _
    Partial Public Class TransactionSearchAdvanced
        Inherits SearchRecord
        
        Private criteriaField As TransactionSearch
        Private savedSearchIdField As String
        
        Public Property criteria() As TransactionSearch
            Get
                Return Me.criteriaField
            End Get
            Set
                Me.criteriaField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property savedSearchId() As String
            Get
                Return Me.savedSearchIdField
            End Get
            Set
                Me.savedSearchIdField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:sales_2023_2.transactions.webservices.netsuite.com")>  _
    Partial Public Class TransactionSearchRow
        Inherits SearchRow
        
        Private basicField As TransactionSearchRowBasic
        Private createdFromJoinField As TransactionSearchRowBasic
        Private customerJoinField As CustomerSearchRowBasic
        Private itemJoinField As ItemSearchRowBasic
        Private itemNumberJoinField As InventoryNumberSearchRowBasic
        
        Public Property basic() As TransactionSearchRowBasic
            Get
                Return Me.basicField
            End Get
            Set
                Me.basicField = value
            End Set
        End Property
        
        Public Property createdFromJoin() As TransactionSearchRowBasic
            Get
                Return Me.createdFromJoinField
            End Get
            Set
                Me.createdFromJoinField = value
            End Set
        End Property
        
        Public Property customerJoin() As CustomerSearchRowBasic
            Get
                Return Me.customerJoinField
            End Get
            Set
                Me.customerJoinField = value
            End Set
        End Property
        
        Public Property itemJoin() As ItemSearchRowBasic
            Get
                Return Me.itemJoinField
            End Get
            Set
                Me.itemJoinField = value
            End Set
        End Property
        
        Public Property itemNumberJoin() As InventoryNumberSearchRowBasic
            Get
                Return Me.itemNumberJoinField
            End Get
            Set
                Me.itemNumberJoinField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:customers_2023_2.transactions.webservices.netsuite.com")>  _
    Partial Public Class CreditMemo
        Inherits Record
        
        Private createdDateField As Date
        Private tranDateField As Date
        Private tranDateFieldSpecified As Boolean
        Private tranIdField As String
        Private entityField As RecordRef
        Private otherRefNumField As String
        Private emailField As String
        Private toBePrintedField As Boolean
        Private toBeEmailedField As Boolean
        Private toBeEmailedFieldSpecified As Boolean
        Private itemListField As CreditMemoItemList
        Private customFieldListField() As CustomFieldRef
        Private internalIdField As String
        Private externalIdField As String
        
        Public Property createdDate() As Date
            Get
                Return Me.createdDateField
            End Get
            Set
                Me.createdDateField = value
            End Set
        End Property
        
        Public Property tranDate() As Date
            Get
                Return Me.tranDateField
            End Get
            Set
                Me.tranDateField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property tranDateSpecified() As Boolean
            Get
                Return Me.tranDateFieldSpecified
            End Get
            Set
                Me.tranDateFieldSpecified = value
            End Set
        End Property
        
        Public Property tranId() As String
            Get
                Return Me.tranIdField
            End Get
            Set
                Me.tranIdField = value
            End Set
        End Property
        
        Public Property entity() As RecordRef
            Get
                Return Me.entityField
            End Get
            Set
                Me.entityField = value
            End Set
        End Property
        
        Public Property otherRefNum() As String
            Get
                Return Me.otherRefNumField
            End Get
            Set
                Me.otherRefNumField = value
            End Set
        End Property
        
        Public Property email() As String
            Get
                Return Me.emailField
            End Get
            Set
                Me.emailField = value
            End Set
        End Property
        
        Public Property toBePrinted() As Boolean
            Get
                Return Me.toBePrintedField
            End Get
            Set
                Me.toBePrintedField = value
            End Set
        End Property
        
        Public Property toBeEmailed() As Boolean
            Get
                Return Me.toBeEmailedField
            End Get
            Set
                Me.toBeEmailedField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property toBeEmailedSpecified() As Boolean
            Get
                Return Me.toBeEmailedFieldSpecified
            End Get
            Set
                Me.toBeEmailedFieldSpecified = value
            End Set
        End Property
        
        Public Property itemList() As CreditMemoItemList
            Get
                Return Me.itemListField
            End Get
            Set
                Me.itemListField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlArrayItemAttribute("customField", [Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com", IsNullable:=false)>  _
        Public Property customFieldList() As CustomFieldRef()
            Get
                Return Me.customFieldListField
            End Get
            Set
                Me.customFieldListField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property internalId() As String
            Get
                Return Me.internalIdField
            End Get
            Set
                Me.internalIdField = value
            End Set
        End Property
        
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
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:customers_2023_2.transactions.webservices.netsuite.com")>  _
    Partial Public Class CreditMemoItemList
        
        Private itemField() As CreditMemoItem
        
        <System.Xml.Serialization.XmlElementAttribute("item")>  _
        Public Property item() As CreditMemoItem()
            Get
                Return Me.itemField
            End Get
            Set
                Me.itemField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:customers_2023_2.transactions.webservices.netsuite.com")>  _
    Partial Public Class CustomerDeposit
        Inherits Record
        
        Private salesOrderField As RecordRef
        Private paymentField As Double
        Private paymentFieldSpecified As Boolean
        Private tranDateField As Date
        Private tranDateFieldSpecified As Boolean
        Private memoField As String
        Private undepFundsField As Boolean
        Private undepFundsFieldSpecified As Boolean
        Private accountField As RecordRef
        Private internalIdField As String
        Private externalIdField As String
        
        Public Property salesOrder() As RecordRef
            Get
                Return Me.salesOrderField
            End Get
            Set
                Me.salesOrderField = value
            End Set
        End Property
        
        Public Property payment() As Double
            Get
                Return Me.paymentField
            End Get
            Set
                Me.paymentField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property paymentSpecified() As Boolean
            Get
                Return Me.paymentFieldSpecified
            End Get
            Set
                Me.paymentFieldSpecified = value
            End Set
        End Property
        
        Public Property tranDate() As Date
            Get
                Return Me.tranDateField
            End Get
            Set
                Me.tranDateField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property tranDateSpecified() As Boolean
            Get
                Return Me.tranDateFieldSpecified
            End Get
            Set
                Me.tranDateFieldSpecified = value
            End Set
        End Property
        
        Public Property memo() As String
            Get
                Return Me.memoField
            End Get
            Set
                Me.memoField = value
            End Set
        End Property
        
        Public Property undepFunds() As Boolean
            Get
                Return Me.undepFundsField
            End Get
            Set
                Me.undepFundsField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property undepFundsSpecified() As Boolean
            Get
                Return Me.undepFundsFieldSpecified
            End Get
            Set
                Me.undepFundsFieldSpecified = value
            End Set
        End Property
        
        Public Property account() As RecordRef
            Get
                Return Me.accountField
            End Get
            Set
                Me.accountField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property internalId() As String
            Get
                Return Me.internalIdField
            End Get
            Set
                Me.internalIdField = value
            End Set
        End Property
        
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
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:customers_2023_2.transactions.webservices.netsuite.com")>  _
    Partial Public Class ReturnAuthorization
        Inherits Record
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:purchases_2023_2.transactions.webservices.netsuite.com")>  _
    Partial Public Class PurchaseOrder
        Inherits Record
        
        Private createdDateField As Date
        Private tranIdField As String
        Private internalIdField As String
        Private externalIdField As String
        
        Public Property createdDate() As Date
            Get
                Return Me.createdDateField
            End Get
            Set
                Me.createdDateField = value
            End Set
        End Property
        
        Public Property tranId() As String
            Get
                Return Me.tranIdField
            End Get
            Set
                Me.tranIdField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property internalId() As String
            Get
                Return Me.internalIdField
            End Get
            Set
                Me.internalIdField = value
            End Set
        End Property
        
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
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:purchases_2023_2.transactions.webservices.netsuite.com")>  _
    Partial Public Class VendorBill
        Inherits Record
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:purchases_2023_2.transactions.webservices.netsuite.com")>  _
    Partial Public Class ItemReceiptItem
        
        Private itemField As RecordRef
        Private descriptionField As String
        Private quantityField As Double
        Private inventoryDetailField As InventoryDetail
        
        Public Property item() As RecordRef
            Get
                Return Me.itemField
            End Get
            Set
                Me.itemField = value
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
        
        Public Property quantity() As Double
            Get
                Return Me.quantityField
            End Get
            Set
                Me.quantityField = value
            End Set
        End Property
        
        Public Property inventoryDetail() As InventoryDetail
            Get
                Return Me.inventoryDetailField
            End Get
            Set
                Me.inventoryDetailField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:purchases_2023_2.transactions.webservices.netsuite.com")>  _
    Partial Public Class InboundShipmentSearchAdvanced
        Inherits SearchRecord
        
        Private savedSearchIdField As String
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property savedSearchId() As String
            Get
                Return Me.savedSearchIdField
            End Get
            Set
                Me.savedSearchIdField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:purchases_2023_2.transactions.webservices.netsuite.com")>  _
    Partial Public Class InboundShipmentSearchRow
        Inherits SearchRow
        
        Private basicField As InboundShipmentSearchRowBasic
        Private itemJoinField As ItemSearchRowBasic
        
        Public Property basic() As InboundShipmentSearchRowBasic
            Get
                Return Me.basicField
            End Get
            Set
                Me.basicField = value
            End Set
        End Property
        
        Public Property itemJoin() As ItemSearchRowBasic
            Get
                Return Me.itemJoinField
            End Get
            Set
                Me.itemJoinField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:purchases_2023_2.transactions.webservices.netsuite.com")>  _
    Partial Public Class InboundShipmentLandedCost
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:purchases_2023_2.transactions.webservices.netsuite.com")>  _
    Partial Public Class PurchaseRequisitionExpense
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:purchases_2023_2.transactions.webservices.netsuite.com")>  _
    Partial Public Class VendorReturnAuthorizationItem
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:bank_2023_2.transactions.webservices.netsuite.com")>  _
    Partial Public Class Check
        Inherits Record
    End Class
    
    ' GetCheckPaySplitItems fills a CheckItem like an expense line: with an account and a
    ' descriptionSpecified flag.
    Partial Public Class CheckItem
        
        Private accountField As RecordRef
        Private descriptionFieldSpecified As Boolean
        
        Public Property account() As RecordRef
            Get
                Return Me.accountField
            End Get
            Set
                Me.accountField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property descriptionSpecified() As Boolean
            Get
                Return Me.descriptionFieldSpecified
            End Get
            Set
                Me.descriptionFieldSpecified = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:inventory_2023_2.transactions.webservices.netsuite.com")>  _
    Partial Public Class InventoryTransferInventory
        
        Private itemField As RecordRef
        Private inventoryDetailField As InventoryDetail
        
        Public Property item() As RecordRef
            Get
                Return Me.itemField
            End Get
            Set
                Me.itemField = value
            End Set
        End Property
        
        Public Property inventoryDetail() As InventoryDetail
            Get
                Return Me.inventoryDetailField
            End Get
            Set
                Me.inventoryDetailField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:inventory_2023_2.transactions.webservices.netsuite.com")>  _
    Partial Public Class AssemblyComponentList
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:inventory_2023_2.transactions.webservices.netsuite.com")>  _
    Partial Public Class BinWorksheetItem
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:inventory_2023_2.transactions.webservices.netsuite.com")>  _
    Partial Public Class InterCompanyTransferOrderItem
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:filecabinet_2023_2.documents.webservices.netsuite.com")>  _
    Partial Public Class File
        Inherits Record
        
        Private nameField As String
        Private folderField As RecordRef
        Private fileTypeField As MediaType
        Private urlField As String
        Private lastModifiedDateField As Date
        Private internalIdField As String
        Private externalIdField As String
        
        Public Property name() As String
            Get
                Return Me.nameField
            End Get
            Set
                Me.nameField = value
            End Set
        End Property
        
        Public Property folder() As RecordRef
            Get
                Return Me.folderField
            End Get
            Set
                Me.folderField = value
            End Set
        End Property
        
        Public Property fileType() As MediaType
            Get
                Return Me.fileTypeField
            End Get
            Set
                Me.fileTypeField = value
            End Set
        End Property
        
        Public Property url() As String
            Get
                Return Me.urlField
            End Get
            Set
                Me.urlField = value
            End Set
        End Property
        
        Public Property lastModifiedDate() As Date
            Get
                Return Me.lastModifiedDateField
            End Get
            Set
                Me.lastModifiedDateField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property internalId() As String
            Get
                Return Me.internalIdField
            End Get
            Set
                Me.internalIdField = value
            End Set
        End Property
        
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
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:communication_2023_2.general.webservices.netsuite.com")>  _
    Partial Public Class NoteSearchAdvanced
        Inherits SearchRecord
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:customization_2023_2.setup.webservices.netsuite.com")>  _
    Partial Public Class CustomRecord
        Inherits Record
        
        Private nameField As String
        Private isInactiveField As Boolean
        Private createdField As Date
        Private lastModifiedField As Date
        Private parentField As RecordRef
        Private descriptionField As String
        Private customFieldListField() As CustomFieldRef
        Private internalIdField As String
        Private externalIdField As String
        Private recTypeField As RecordRef
        
        Public Property name() As String
            Get
                Return Me.nameField
            End Get
            Set
                Me.nameField = value
            End Set
        End Property
        
        Public Property isInactive() As Boolean
            Get
                Return Me.isInactiveField
            End Get
            Set
                Me.isInactiveField = value
            End Set
        End Property
        
        Public Property created() As Date
            Get
                Return Me.createdField
            End Get
            Set
                Me.createdField = value
            End Set
        End Property
        
        Public Property lastModified() As Date
            Get
                Return Me.lastModifiedField
            End Get
            Set
                Me.lastModifiedField = value
            End Set
        End Property
        
        Public Property parent() As RecordRef
            Get
                Return Me.parentField
            End Get
            Set
                Me.parentField = value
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
        
        <System.Xml.Serialization.XmlArrayItemAttribute("customField", [Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com", IsNullable:=false)>  _
        Public Property customFieldList() As CustomFieldRef()
            Get
                Return Me.customFieldListField
            End Get
            Set
                Me.customFieldListField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property internalId() As String
            Get
                Return Me.internalIdField
            End Get
            Set
                Me.internalIdField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property externalId() As String
            Get
                Return Me.externalIdField
            End Get
            Set
                Me.externalIdField = value
            End Set
        End Property
        
        Public Property recType() As RecordRef
            Get
                Return Me.recTypeField
            End Get
            Set
                Me.recTypeField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:customization_2023_2.setup.webservices.netsuite.com")>  _
    Partial Public Class CustomFieldRoleAccessList
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:customization_2023_2.setup.webservices.netsuite.com")>  _
    Partial Public Class CustomPurchaseExpense
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:customization_2023_2.setup.webservices.netsuite.com")>  _
    Partial Public Class OtherCustomFieldFilter
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:scheduling_2023_2.activities.webservices.netsuite.com")>  _
    Partial Public Class CalendarEventSearch
        Inherits SearchRecord
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:support_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class IssueRelatedIssues
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:supplychain_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class ManufacturingCostDetail
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:demandplanning_2023_2.transactions.webservices.netsuite.com")>  _
    Partial Public Class ItemSupplyPlanOrder
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class AccountSearchBasic
        Inherits SearchRecordBasic
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class AccountSearchRowBasic
        Inherits SearchRowBasic
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class AccountingPeriodSearchBasic
        Inherits SearchRecordBasic
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class AccountingPeriodSearchRowBasic
        Inherits SearchRowBasic
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class AccountingTransactionSearchRowBasic
        Inherits SearchRowBasic
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class AddressSearchBasic
        Inherits SearchRecordBasic
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class AssemblyItemBomSearchRowBasic
        Inherits SearchRowBasic
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class BillingAccountSearchBasic
        Inherits SearchRecordBasic
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:relationships_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class BillingAccountSearchRow
        Inherits SearchRow
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class BillingAccountSearchRowBasic
        Inherits SearchRowBasic
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class BillingScheduleSearchRowBasic
        Inherits SearchRowBasic
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class BomRevisionComponentSearchRowBasic
        Inherits SearchRowBasic
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class BomRevisionSearchRowBasic
        Inherits SearchRowBasic
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class BomSearchRowBasic
        Inherits SearchRowBasic
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class BudgetSearchRowBasic
        Inherits SearchRowBasic
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:scheduling_2023_2.activities.webservices.netsuite.com")>  _
    Partial Public Class CalendarEventSearchRow
        Inherits SearchRow
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class CalendarEventSearchRowBasic
        Inherits SearchRowBasic
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class CampaignSearchRowBasic
        Inherits SearchRowBasic
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:customers_2023_2.transactions.webservices.netsuite.com")>  _
    Partial Public Class ChargeSearchRow
        Inherits SearchRow
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class ChargeSearchRowBasic
        Inherits SearchRowBasic
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class ClassificationSearchRowBasic
        Inherits SearchRowBasic
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class ConsolidatedExchangeRateSearchRowBasic
        Inherits SearchRowBasic
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class CostCategorySearchRowBasic
        Inherits SearchRowBasic
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class CurrencyRateSearchBasic
        Inherits SearchRecordBasic
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class CurrencyRateSearchRowBasic
        Inherits SearchRowBasic
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class CustomRecordSearchRowBasic
        Inherits SearchRowBasic
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:relationships_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class CustomerStatusSearchRow
        Inherits SearchRow
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:relationships_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class CustomerSubsidiaryRelationshipSearchRow
        Inherits SearchRow
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class CustomerSubsidiaryRelationshipSearchRowBasic
        Inherits SearchRowBasic
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class DepartmentSearchRowBasic
        Inherits SearchRowBasic
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class EntityGroupSearchBasic
        Inherits SearchRecordBasic
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:relationships_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class EntityGroupSearchRow
        Inherits SearchRow
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class EntityGroupSearchRowBasic
        Inherits SearchRowBasic
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class EntitySearchBasic
        Inherits SearchRecordBasic
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class EntityTaxRegistrationSearchRowBasic
        Inherits SearchRowBasic
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class FairValuePriceSearchRowBasic
        Inherits SearchRowBasic
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class FileSearchRowBasic
        Inherits SearchRowBasic
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class FolderSearchRowBasic
        Inherits SearchRowBasic
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class GiftCertificateSearchRowBasic
        Inherits SearchRowBasic
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class GlobalAccountMappingSearchRowBasic
        Inherits SearchRowBasic
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:employees_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class HcmJobSearchRow
        Inherits SearchRow
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class HcmJobSearchRowBasic
        Inherits SearchRowBasic
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class InboundShipmentSearchBasic
        Inherits SearchRecordBasic
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class InstallmentSearchRowBasic
        Inherits SearchRowBasic
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class IssueSearchBasic
        Inherits SearchRecordBasic
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class IssueSearchRowBasic
        Inherits SearchRowBasic
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class ItemAccountMappingSearchRowBasic
        Inherits SearchRowBasic
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:demandplanning_2023_2.transactions.webservices.netsuite.com")>  _
    Partial Public Class ItemDemandPlanSearchRow
        Inherits SearchRow
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class ItemRevisionSearchRowBasic
        Inherits SearchRowBasic
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:demandplanning_2023_2.transactions.webservices.netsuite.com")>  _
    Partial Public Class ItemSupplyPlanSearchRow
        Inherits SearchRow
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class ItemSupplyPlanSearchRowBasic
        Inherits SearchRowBasic
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class JobSearchBasic
        Inherits SearchRecordBasic
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:relationships_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class JobSearchRow
        Inherits SearchRow
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class JobSearchRowBasic
        Inherits SearchRowBasic
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class JobStatusSearchBasic
        Inherits SearchRecordBasic
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:relationships_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class JobStatusSearchRow
        Inherits SearchRow
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:relationships_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class JobTypeSearchRow
        Inherits SearchRow
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class LocationSearchRowBasic
        Inherits SearchRowBasic
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:supplychain_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class ManufacturingCostTemplateSearchRow
        Inherits SearchRow
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class ManufacturingCostTemplateSearchRowBasic
        Inherits SearchRowBasic
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:supplychain_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class ManufacturingOperationTaskSearchRow
        Inherits SearchRow
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class ManufacturingOperationTaskSearchRowBasic
        Inherits SearchRowBasic
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:supplychain_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class ManufacturingRoutingSearchRow
        Inherits SearchRow
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class ManufacturingRoutingSearchRowBasic
        Inherits SearchRowBasic
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class MerchandiseHierarchyNodeSearchRowBasic
        Inherits SearchRowBasic
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class MessageSearchBasic
        Inherits SearchRecordBasic
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class MessageSearchRowBasic
        Inherits SearchRowBasic
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class MseSubsidiarySearchRowBasic
        Inherits SearchRowBasic
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class NexusSearchBasic
        Inherits SearchRecordBasic
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class NexusSearchRowBasic
        Inherits SearchRowBasic
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:communication_2023_2.general.webservices.netsuite.com")>  _
    Partial Public Class NoteSearchRow
        Inherits SearchRow
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class NoteSearchRowBasic
        Inherits SearchRowBasic
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class OpportunitySearchBasic
        Inherits SearchRecordBasic
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:sales_2023_2.transactions.webservices.netsuite.com")>  _
    Partial Public Class OpportunitySearchRow
        Inherits SearchRow
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class OpportunitySearchRowBasic
        Inherits SearchRowBasic
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class OriginatingLeadSearchBasic
        Inherits SearchRecordBasic
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:relationships_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class OriginatingLeadSearchRow
        Inherits SearchRow
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class OriginatingLeadSearchRowBasic
        Inherits SearchRowBasic
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:relationships_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class PartnerSearchRow
        Inherits SearchRow
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class PaycheckSearchRowBasic
        Inherits SearchRowBasic
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:employees_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class PayrollItemSearchRow
        Inherits SearchRow
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class PayrollItemSearchRowBasic
        Inherits SearchRowBasic
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class PhoneCallSearchBasic
        Inherits SearchRecordBasic
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:scheduling_2023_2.activities.webservices.netsuite.com")>  _
    Partial Public Class PhoneCallSearchRow
        Inherits SearchRow
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class PhoneCallSearchRowBasic
        Inherits SearchRowBasic
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class ProjectTaskAssignmentSearchRowBasic
        Inherits SearchRowBasic
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:scheduling_2023_2.activities.webservices.netsuite.com")>  _
    Partial Public Class ProjectTaskSearchRow
        Inherits SearchRow
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class ProjectTaskSearchRowBasic
        Inherits SearchRowBasic
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class PromotionCodeSearchRowBasic
        Inherits SearchRowBasic
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:scheduling_2023_2.activities.webservices.netsuite.com")>  _
    Partial Public Class ResourceAllocationSearchRow
        Inherits SearchRow
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class ResourceAllocationSearchRowBasic
        Inherits SearchRowBasic
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class RevRecScheduleSearchBasic
        Inherits SearchRecordBasic
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class RevRecScheduleSearchRow
        Inherits SearchRow
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class RevRecScheduleSearchRowBasic
        Inherits SearchRowBasic
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class RevRecTemplateSearchRowBasic
        Inherits SearchRowBasic
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class SalesTaxItemSearchBasic
        Inherits SearchRecordBasic
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class SalesTaxItemSearchRowBasic
        Inherits SearchRowBasic
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class SiteCategorySearchRowBasic
        Inherits SearchRowBasic
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class SolutionSearchBasic
        Inherits SearchRecordBasic
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class SolutionSearchRowBasic
        Inherits SearchRowBasic
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class SubsidiarySearchBasic
        Inherits SearchRecordBasic
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class SubsidiarySearchRow
        Inherits SearchRow
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class SubsidiarySearchRowBasic
        Inherits SearchRowBasic
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class SupportCaseSearchBasic
        Inherits SearchRecordBasic
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class SupportCaseSearchRowBasic
        Inherits SearchRowBasic
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class TaskSearchBasic
        Inherits SearchRecordBasic
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:scheduling_2023_2.activities.webservices.netsuite.com")>  _
    Partial Public Class TaskSearchRow
        Inherits SearchRow
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class TaskSearchRowBasic
        Inherits SearchRowBasic
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class TaxDetailSearchRowBasic
        Inherits SearchRowBasic
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class TaxGroupSearchRowBasic
        Inherits SearchRowBasic
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class TaxTypeSearchRowBasic
        Inherits SearchRowBasic
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class TermSearchRowBasic
        Inherits SearchRowBasic
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class TimeBillSearchBasic
        Inherits SearchRecordBasic
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class TimeBillSearchRowBasic
        Inherits SearchRowBasic
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class TimeEntrySearchBasic
        Inherits SearchRecordBasic
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:employees_2023_2.transactions.webservices.netsuite.com")>  _
    Partial Public Class TimeEntrySearchRow
        Inherits SearchRow
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class TimeEntrySearchRowBasic
        Inherits SearchRowBasic
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class TopicSearchRowBasic
        Inherits SearchRowBasic
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class UnitsTypeSearchRowBasic
        Inherits SearchRowBasic
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class UsageSearchRowBasic
        Inherits SearchRowBasic
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:relationships_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class VendorSearchRow
        Inherits SearchRow
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class VendorSearchRowBasic
        Inherits SearchRowBasic
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:relationships_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class VendorSubsidiaryRelationshipSearchRow
        Inherits SearchRow
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class VendorSubsidiaryRelationshipSearchRowBasic
        Inherits SearchRowBasic
    End Class
    
End Namespace
