' Defines the XML-serializable request objects used to search several record types over a SOAP web
' service. Each record type has a Basic class holding one filter per searchable field. A Search
' class pairs that Basic with joins to the Basic filters of related records, and Advanced classes
' wrap a Search as criteria together with a result-column row and saved-search identifiers. A
' caller fills only the properties it wants, nests Basic inside Search inside Advanced, and hands
' the result to XmlSerializer, which writes each set property as an element named after that
' property. The classes share no state, enforce no call order and hold no logic beyond storing and
' returning their backing fields.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace com.netsuite.webservices

    ''' <summary>
    ''' Filter set for manufacturing routing searches, typed in the common-platform namespace.
    ''' Serializable lets field-based formatters persist it, so its private field names are part of
    ''' that serialized form. DebuggerStepThrough makes the debugger step over these one-line
    ''' accessors instead of stopping in each. DesignerCategory("code") keeps the IDE from opening
    ''' the class in a designer.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Public Class ManufacturingRoutingSearchBasic
        Inherits SearchRecordBasic

        ''' <summary>
        ''' Every backing field starts as Nothing and stays so until its setter runs. XmlSerializer
        ''' leaves out a Nothing member, so a filter the caller never touched adds no element to the
        ''' request.
        ''' </summary>
        Private autoCalculateLagField As SearchBooleanField

        Private billOfMaterialsField As SearchMultiSelectField

        ''' <summary>
        ''' Two separate filters cover the external id. This one takes a SearchMultiSelectField,
        ''' while externalIdString below takes a SearchStringField. Both are serialized as their own
        ''' elements, and nothing here keeps them consistent when both are set.
        ''' </summary>
        Private externalIdField As SearchMultiSelectField

        Private externalIdStringField As SearchStringField

        ''' <summary>
        ''' internalId and internalIdNumber are likewise independent. The first is a multi-select
        ''' and the second a SearchLongField, so a caller chooses the form of criteria by choosing
        ''' the property, not by a flag.
        ''' </summary>
        Private internalIdField As SearchMultiSelectField

        Private internalIdNumberField As SearchLongField

        Private isDefaultField As SearchBooleanField

        Private isInactiveField As SearchBooleanField

        Private itemField As SearchMultiSelectField

        ''' <summary>
        ''' The lag settings are split across three differently typed filters. lagAmount is a
        ''' SearchDoubleField, lagType a SearchEnumMultiSelectField and lagUnits a
        ''' SearchStringField. Each must therefore be built with its own criteria class, and setting
        ''' one never fills in the others.
        ''' </summary>
        Private lagAmountField As SearchDoubleField

        ''' <summary>
        ''' This is the only enum-based multi-select in the class; every other multi-select filter
        ''' here is a SearchMultiSelectField.
        ''' </summary>
        Private lagTypeField As SearchEnumMultiSelectField

        Private lagUnitsField As SearchStringField

        Private locationField As SearchMultiSelectField

        Private manufacturingCostTemplateField As SearchMultiSelectField

        Private manufacturingWorkCenterField As SearchMultiSelectField

        Private memoField As SearchStringField

        Private nameField As SearchStringField

        Private operationNameField As SearchStringField

        ''' <summary>
        ''' operationYield, runRate and setupTime all use SearchDoubleField. sequence uses
        ''' SearchLongField, so sequence criteria are whole numbers rather than doubles.
        ''' </summary>
        Private operationYieldField As SearchDoubleField

        Private runRateField As SearchDoubleField

        Private sequenceField As SearchLongField

        Private setupTimeField As SearchDoubleField

        Private subsidiaryField As SearchMultiSelectField

        ''' <summary>
        ''' The array is held by reference: the setter stores the caller's array itself and does not
        ''' copy it. Changing its elements after assignment changes what the next serialization
        ''' writes.
        ''' </summary>
        Private customFieldListField() As SearchCustomField

        ''' <summary>
        ''' Each property is a bare pass-through with no validation or defaulting. The property
        ''' name, not the field name, becomes the XML element name, so renaming a property changes
        ''' the wire format, while renaming a backing field changes only field-based serialization.
        ''' </summary>
        Public Property autoCalculateLag() As SearchBooleanField
            Get
                ' Returns the stored instance itself, so a caller can read a filter and adjust it
                ' in place without assigning it back.
                Return Me.autoCalculateLagField
            End Get
            Set
                ' Assigning Nothing is the only way to clear a filter; once cleared, it drops out
                ' of the next serialization.
                Me.autoCalculateLagField = value
            End Set
        End Property

        Public Property billOfMaterials() As SearchMultiSelectField
            Get
                Return Me.billOfMaterialsField
            End Get
            Set
                Me.billOfMaterialsField = value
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

        Public Property externalIdString() As SearchStringField
            Get
                Return Me.externalIdStringField
            End Get
            Set
                Me.externalIdStringField = value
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

        Public Property internalIdNumber() As SearchLongField
            Get
                Return Me.internalIdNumberField
            End Get
            Set
                Me.internalIdNumberField = value
            End Set
        End Property

        Public Property isDefault() As SearchBooleanField
            Get
                Return Me.isDefaultField
            End Get
            Set
                Me.isDefaultField = value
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

        Public Property item() As SearchMultiSelectField
            Get
                Return Me.itemField
            End Get
            Set
                Me.itemField = value
            End Set
        End Property

        Public Property lagAmount() As SearchDoubleField
            Get
                Return Me.lagAmountField
            End Get
            Set
                Me.lagAmountField = value
            End Set
        End Property

        Public Property lagType() As SearchEnumMultiSelectField
            Get
                Return Me.lagTypeField
            End Get
            Set
                Me.lagTypeField = value
            End Set
        End Property

        Public Property lagUnits() As SearchStringField
            Get
                Return Me.lagUnitsField
            End Get
            Set
                Me.lagUnitsField = value
            End Set
        End Property

        Public Property location() As SearchMultiSelectField
            Get
                Return Me.locationField
            End Get
            Set
                Me.locationField = value
            End Set
        End Property

        Public Property manufacturingCostTemplate() As SearchMultiSelectField
            Get
                Return Me.manufacturingCostTemplateField
            End Get
            Set
                Me.manufacturingCostTemplateField = value
            End Set
        End Property

        Public Property manufacturingWorkCenter() As SearchMultiSelectField
            Get
                Return Me.manufacturingWorkCenterField
            End Get
            Set
                Me.manufacturingWorkCenterField = value
            End Set
        End Property

        Public Property memo() As SearchStringField
            Get
                Return Me.memoField
            End Get
            Set
                Me.memoField = value
            End Set
        End Property

        Public Property name() As SearchStringField
            Get
                Return Me.nameField
            End Get
            Set
                Me.nameField = value
            End Set
        End Property

        Public Property operationName() As SearchStringField
            Get
                Return Me.operationNameField
            End Get
            Set
                Me.operationNameField = value
            End Set
        End Property

        Public Property operationYield() As SearchDoubleField
            Get
                Return Me.operationYieldField
            End Get
            Set
                Me.operationYieldField = value
            End Set
        End Property

        Public Property runRate() As SearchDoubleField
            Get
                Return Me.runRateField
            End Get
            Set
                Me.runRateField = value
            End Set
        End Property

        Public Property sequence() As SearchLongField
            Get
                Return Me.sequenceField
            End Get
            Set
                Me.sequenceField = value
            End Set
        End Property

        Public Property setupTime() As SearchDoubleField
            Get
                Return Me.setupTimeField
            End Get
            Set
                Me.setupTimeField = value
            End Set
        End Property

        Public Property subsidiary() As SearchMultiSelectField
            Get
                Return Me.subsidiaryField
            End Get
            Set
                Me.subsidiaryField = value
            End Set
        End Property

        ''' <summary>
        ''' Serialized as a customFieldList wrapper element whose children are each named
        ''' customField in the core namespace. IsNullable false makes XmlSerializer skip a Nothing
        ''' entry instead of writing a nil element. An empty array still yields an empty wrapper,
        ''' whereas Nothing yields no wrapper at all.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayItemAttribute("customField", [Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com", IsNullable:=false)>  _
        Public Property customFieldList() As SearchCustomField()
            Get
                Return Me.customFieldListField
            End Get
            Set
                Me.customFieldListField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Filter set for manufacturing cost templates, also in the common-platform namespace. It is
    ''' what ManufacturingCostTemplateSearch carries as its basic member. Its item, memo, name and
    ''' subsidiary filters use the same criteria types as the routing filters above, so the same
    ''' kinds of criteria objects fit both classes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Public Class ManufacturingCostTemplateSearchBasic
        Inherits SearchRecordBasic

        ''' <summary>
        ''' The external and internal id pairs behave as in the routing class: two independently
        ''' serialized filters each, with no cross-check.
        ''' </summary>
        Private externalIdField As SearchMultiSelectField

        Private externalIdStringField As SearchStringField

        Private internalIdField As SearchMultiSelectField

        Private internalIdNumberField As SearchLongField

        ''' <summary>
        ''' A Nothing value here omits the inactive filter entirely, which differs from supplying a
        ''' SearchBooleanField whose own value is false.
        ''' </summary>
        Private isInactiveField As SearchBooleanField

        Private itemField As SearchMultiSelectField

        Private memoField As SearchStringField

        Private nameField As SearchStringField

        Private subsidiaryField As SearchMultiSelectField

        ''' <summary>
        ''' Custom-field criteria for cost templates. This array is serialized through the
        ''' customFieldList wrapper described on its property and is stored by reference, as in the
        ''' routing class.
        ''' </summary>
        Private customFieldListField() As SearchCustomField

        Public Property externalId() As SearchMultiSelectField
            Get
                Return Me.externalIdField
            End Get
            Set
                Me.externalIdField = value
            End Set
        End Property

        Public Property externalIdString() As SearchStringField
            Get
                Return Me.externalIdStringField
            End Get
            Set
                Me.externalIdStringField = value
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

        Public Property internalIdNumber() As SearchLongField
            Get
                Return Me.internalIdNumberField
            End Get
            Set
                Me.internalIdNumberField = value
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

        Public Property item() As SearchMultiSelectField
            Get
                Return Me.itemField
            End Get
            Set
                Me.itemField = value
            End Set
        End Property

        Public Property memo() As SearchStringField
            Get
                Return Me.memoField
            End Get
            Set
                Me.memoField = value
            End Set
        End Property

        Public Property name() As SearchStringField
            Get
                Return Me.nameField
            End Get
            Set
                Me.nameField = value
            End Set
        End Property

        Public Property subsidiary() As SearchMultiSelectField
            Get
                Return Me.subsidiaryField
            End Get
            Set
                Me.subsidiaryField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlArrayItemAttribute("customField", [Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com", IsNullable:=false)>  _
        Public Property customFieldList() As SearchCustomField()
            Get
                Return Me.customFieldListField
            End Get
            Set
                Me.customFieldListField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Top-level advanced search for cost templates. criteria carries the filters as a
    ''' ManufacturingCostTemplateSearch and columns selects the result row type. The two
    ''' saved-search identifiers travel as XML attributes on this element rather than as child
    ''' elements. The class is typed in the supply-chain namespace while the nested basic filters
    ''' use the common-platform one, so the written XML mixes both.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:supplychain_2023_2.lists.webservices.netsuite.com")>  _
    Public Class ManufacturingCostTemplateSearchAdvanced
        Inherits SearchRecord

        ''' <summary>
        ''' Held by reference, so the whole criteria tree beneath it is serialized with this object.
        ''' A criteria object reused across requests carries any edits made to it in between.
        ''' </summary>
        Private criteriaField As ManufacturingCostTemplateSearch

        ''' <summary>
        ''' Typed as ManufacturingCostTemplateSearchRow. Nothing here ties it to criteria, so either
        ''' may be set without the other.
        ''' </summary>
        Private columnsField As ManufacturingCostTemplateSearchRow

        ''' <summary>
        ''' Plain strings mapped to attributes by the properties below. A Nothing value leaves the
        ''' attribute off the element entirely.
        ''' </summary>
        Private savedSearchIdField As String

        Private savedSearchScriptIdField As String

        Public Property criteria() As ManufacturingCostTemplateSearch
            Get
                Return Me.criteriaField
            End Get
            Set
                Me.criteriaField = value
            End Set
        End Property

        Public Property columns() As ManufacturingCostTemplateSearchRow
            Get
                Return Me.columnsField
            End Get
            Set
                Me.columnsField = value
            End Set
        End Property

        ''' <summary>
        ''' XmlAttribute writes savedSearchId as an attribute of the advanced element instead of as
        ''' a child element. Neither setter checks or clears savedSearchScriptId, so both can be
        ''' present at once.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property savedSearchId() As String
            Get
                Return Me.savedSearchIdField
            End Get
            Set
                Me.savedSearchIdField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property savedSearchScriptId() As String
            Get
                Return Me.savedSearchScriptIdField
            End Get
            Set
                Me.savedSearchScriptIdField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Criteria container for cost templates. It pairs the template's own filters with joined
    ''' filters on item and employee records. Each join is a complete Basic filter object of the
    ''' related type, and only joins that have been set are written.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:supplychain_2023_2.lists.webservices.netsuite.com")>  _
    Public Class ManufacturingCostTemplateSearch
        Inherits SearchRecord

        Private basicField As ManufacturingCostTemplateSearchBasic

        ''' <summary>
        ''' itemJoin accepts ItemSearchBasic criteria, so item filters nest here as a whole object
        ''' rather than as single fields of the template filter.
        ''' </summary>
        Private itemJoinField As ItemSearchBasic

        ''' <summary>
        ''' Named userJoin but typed EmployeeSearchBasic, so the filters it accepts are those of the
        ''' employee filter class.
        ''' </summary>
        Private userJoinField As EmployeeSearchBasic

        Private customSearchJoinField() As CustomSearchJoin

        Public Property basic() As ManufacturingCostTemplateSearchBasic
            Get
                Return Me.basicField
            End Get
            Set
                Me.basicField = value
            End Set
        End Property

        Public Property itemJoin() As ItemSearchBasic
            Get
                Return Me.itemJoinField
            End Get
            Set
                Me.itemJoinField = value
            End Set
        End Property

        Public Property userJoin() As EmployeeSearchBasic
            Get
                Return Me.userJoinField
            End Get
            Set
                Me.userJoinField = value
            End Set
        End Property

        ''' <summary>
        ''' XmlElement on an array flattens it: each entry becomes its own customSearchJoin element
        ''' directly under this search, with no wrapper. An empty array and Nothing therefore both
        ''' produce no output, unlike customFieldList on the basic classes.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("customSearchJoin")>  _
        Public Property customSearchJoin() As CustomSearchJoin()
            Get
                Return Me.customSearchJoinField
            End Get
            Set
                Me.customSearchJoinField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Advanced search for vendor-subsidiary relationships in the relationships list namespace. It
    ''' uses the same layout of criteria, columns and two saved-search attributes as the
    ''' cost-template wrapper.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:relationships_2023_2.lists.webservices.netsuite.com")>  _
    Public Class VendorSubsidiaryRelationshipSearchAdvanced
        Inherits SearchRecord

        ''' <summary>
        ''' Criteria are a VendorSubsidiaryRelationshipSearch, which in turn holds the basic filters
        ''' and the subsidiary and vendor joins.
        ''' </summary>
        Private criteriaField As VendorSubsidiaryRelationshipSearch

        ''' <summary>
        ''' Result columns use VendorSubsidiaryRelationshipSearchRow, a separate type from the
        ''' criteria, so setting criteria never alters which columns come back.
        ''' </summary>
        Private columnsField As VendorSubsidiaryRelationshipSearchRow

        Private savedSearchIdField As String

        Private savedSearchScriptIdField As String

        Public Property criteria() As VendorSubsidiaryRelationshipSearch
            Get
                Return Me.criteriaField
            End Get
            Set
                Me.criteriaField = value
            End Set
        End Property

        Public Property columns() As VendorSubsidiaryRelationshipSearchRow
            Get
                Return Me.columnsField
            End Get
            Set
                Me.columnsField = value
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

        ''' <summary>
        ''' The script-id attribute is independent of savedSearchId. Both are plain strings, and
        ''' neither setter trims, validates or resets the other.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property savedSearchScriptId() As String
            Get
                Return Me.savedSearchScriptIdField
            End Get
            Set
                Me.savedSearchScriptIdField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Joins the relationship filters to subsidiary and vendor filter objects. The join elements
    ''' take this class's relationships namespace, while the elements inside them follow the
    ''' namespace declared on their own Basic types.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:relationships_2023_2.lists.webservices.netsuite.com")>  _
    Public Class VendorSubsidiaryRelationshipSearch
        Inherits SearchRecord

        ''' <summary>
        ''' Holds criteria on the relationship record itself; the two joins that follow filter
        ''' through the linked subsidiary and vendor records instead.
        ''' </summary>
        Private basicField As VendorSubsidiaryRelationshipSearchBasic

        Private subsidiaryJoinField As SubsidiarySearchBasic

        Private vendorJoinField As VendorSearchBasic

        Private customSearchJoinField() As CustomSearchJoin

        Public Property basic() As VendorSubsidiaryRelationshipSearchBasic
            Get
                Return Me.basicField
            End Get
            Set
                Me.basicField = value
            End Set
        End Property

        Public Property subsidiaryJoin() As SubsidiarySearchBasic
            Get
                Return Me.subsidiaryJoinField
            End Get
            Set
                Me.subsidiaryJoinField = value
            End Set
        End Property

        Public Property vendorJoin() As VendorSearchBasic
            Get
                Return Me.vendorJoinField
            End Get
            Set
                Me.vendorJoinField = value
            End Set
        End Property

        ''' <summary>
        ''' Custom joins are flattened into repeated customSearchJoin elements here as well, so
        ''' their order in the array is the order written.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("customSearchJoin")>  _
        Public Property customSearchJoin() As CustomSearchJoin()
            Get
                Return Me.customSearchJoinField
            End Get
            Set
                Me.customSearchJoinField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Filters for a vendor-to-subsidiary relationship record. Several amounts come in pairs, such
    ''' as balance and balanceBase or unbilledOrders and unbilledOrdersBase. Each member of a pair
    ''' is a separate SearchDoubleField that is serialized on its own.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Public Class VendorSubsidiaryRelationshipSearchBasic
        Inherits SearchRecordBasic

        ''' <summary>
        ''' Setting balance never sets balanceBase. A caller filtering on both must supply two
        ''' criteria objects, one per element.
        ''' </summary>
        Private balanceField As SearchDoubleField

        Private balanceBaseField As SearchDoubleField

        ''' <summary>
        ''' baseCurrency and primaryCurrency are both multi-select filters, so each can list several
        ''' currency references in one criterion.
        ''' </summary>
        Private baseCurrencyField As SearchMultiSelectField

        ''' <summary>
        ''' creditLimit is a double filter like the balances, so its comparison and bounds are
        ''' carried inside the SearchDoubleField rather than in this class.
        ''' </summary>
        Private creditLimitField As SearchDoubleField

        Private entityField As SearchMultiSelectField

        Private externalIdField As SearchMultiSelectField

        Private externalIdStringField As SearchStringField

        Private internalIdField As SearchMultiSelectField

        Private internalIdNumberField As SearchLongField

        ''' <summary>
        ''' The in-transit amounts follow the same pairing as balance: two separately written double
        ''' filters with no link between them.
        ''' </summary>
        Private inTransitBalanceField As SearchDoubleField

        Private inTransitBalanceBaseField As SearchDoubleField

        ''' <summary>
        ''' Leaving isPrimarySub as Nothing omits the filter, which differs from sending a
        ''' SearchBooleanField set to false.
        ''' </summary>
        Private isPrimarySubField As SearchBooleanField

        Private primaryCurrencyField As SearchMultiSelectField

        Private subsidiaryField As SearchMultiSelectField

        ''' <summary>
        ''' taxItem appears only in the vendor filter set; the customer counterpart below has no
        ''' such member.
        ''' </summary>
        Private taxItemField As SearchMultiSelectField

        Private unbilledOrdersField As SearchDoubleField

        Private unbilledOrdersBaseField As SearchDoubleField

        ''' <summary>
        ''' Custom-field criteria for the vendor relationship, written inside a customFieldList
        ''' wrapper with Nothing entries skipped.
        ''' </summary>
        Private customFieldListField() As SearchCustomField

        Public Property balance() As SearchDoubleField
            Get
                Return Me.balanceField
            End Get
            Set
                Me.balanceField = value
            End Set
        End Property

        Public Property balanceBase() As SearchDoubleField
            Get
                Return Me.balanceBaseField
            End Get
            Set
                Me.balanceBaseField = value
            End Set
        End Property

        Public Property baseCurrency() As SearchMultiSelectField
            Get
                Return Me.baseCurrencyField
            End Get
            Set
                Me.baseCurrencyField = value
            End Set
        End Property

        Public Property creditLimit() As SearchDoubleField
            Get
                Return Me.creditLimitField
            End Get
            Set
                Me.creditLimitField = value
            End Set
        End Property

        Public Property entity() As SearchMultiSelectField
            Get
                Return Me.entityField
            End Get
            Set
                Me.entityField = value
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

        Public Property externalIdString() As SearchStringField
            Get
                Return Me.externalIdStringField
            End Get
            Set
                Me.externalIdStringField = value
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

        Public Property internalIdNumber() As SearchLongField
            Get
                Return Me.internalIdNumberField
            End Get
            Set
                Me.internalIdNumberField = value
            End Set
        End Property

        Public Property inTransitBalance() As SearchDoubleField
            Get
                Return Me.inTransitBalanceField
            End Get
            Set
                Me.inTransitBalanceField = value
            End Set
        End Property

        Public Property inTransitBalanceBase() As SearchDoubleField
            Get
                Return Me.inTransitBalanceBaseField
            End Get
            Set
                Me.inTransitBalanceBaseField = value
            End Set
        End Property

        Public Property isPrimarySub() As SearchBooleanField
            Get
                Return Me.isPrimarySubField
            End Get
            Set
                Me.isPrimarySubField = value
            End Set
        End Property

        Public Property primaryCurrency() As SearchMultiSelectField
            Get
                Return Me.primaryCurrencyField
            End Get
            Set
                Me.primaryCurrencyField = value
            End Set
        End Property

        Public Property subsidiary() As SearchMultiSelectField
            Get
                Return Me.subsidiaryField
            End Get
            Set
                Me.subsidiaryField = value
            End Set
        End Property

        Public Property taxItem() As SearchMultiSelectField
            Get
                Return Me.taxItemField
            End Get
            Set
                Me.taxItemField = value
            End Set
        End Property

        Public Property unbilledOrders() As SearchDoubleField
            Get
                Return Me.unbilledOrdersField
            End Get
            Set
                Me.unbilledOrdersField = value
            End Set
        End Property

        Public Property unbilledOrdersBase() As SearchDoubleField
            Get
                Return Me.unbilledOrdersBaseField
            End Get
            Set
                Me.unbilledOrdersBaseField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlArrayItemAttribute("customField", [Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com", IsNullable:=false)>  _
        Public Property customFieldList() As SearchCustomField()
            Get
                Return Me.customFieldListField
            End Get
            Set
                Me.customFieldListField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Advanced search for customer-subsidiary relationships. Its structure matches the vendor
    ''' wrapper, but its criteria and columns types are the customer ones, so the two wrappers
    ''' cannot exchange criteria objects.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:relationships_2023_2.lists.webservices.netsuite.com")>  _
    Public Class CustomerSubsidiaryRelationshipSearchAdvanced
        Inherits SearchRecord

        ''' <summary>
        ''' Held by reference like the other criteria fields; edits to the referenced search after
        ''' assignment show up in the next request.
        ''' </summary>
        Private criteriaField As CustomerSubsidiaryRelationshipSearch

        Private columnsField As CustomerSubsidiaryRelationshipSearchRow

        Private savedSearchIdField As String

        Private savedSearchScriptIdField As String

        Public Property criteria() As CustomerSubsidiaryRelationshipSearch
            Get
                Return Me.criteriaField
            End Get
            Set
                Me.criteriaField = value
            End Set
        End Property

        Public Property columns() As CustomerSubsidiaryRelationshipSearchRow
            Get
                Return Me.columnsField
            End Get
            Set
                Me.columnsField = value
            End Set
        End Property

        ''' <summary>
        ''' Written as an attribute of this advanced element; a Nothing value omits it.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property savedSearchId() As String
            Get
                Return Me.savedSearchIdField
            End Get
            Set
                Me.savedSearchIdField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property savedSearchScriptId() As String
            Get
                Return Me.savedSearchScriptIdField
            End Get
            Set
                Me.savedSearchScriptIdField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Criteria container for customer-subsidiary relationships. It holds the basic filters, a
    ''' customer join, a subsidiary join and custom joins. Unlike the vendor container, the customer
    ''' join comes before the subsidiary join here.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:relationships_2023_2.lists.webservices.netsuite.com")>  _
    Public Class CustomerSubsidiaryRelationshipSearch
        Inherits SearchRecord

        Private basicField As CustomerSubsidiaryRelationshipSearchBasic

        ''' <summary>
        ''' Accepts CustomerSearchBasic criteria, the same type BillingAccountSearch uses for its
        ''' customer join.
        ''' </summary>
        Private customerJoinField As CustomerSearchBasic

        Private subsidiaryJoinField As SubsidiarySearchBasic

        Private customSearchJoinField() As CustomSearchJoin

        Public Property basic() As CustomerSubsidiaryRelationshipSearchBasic
            Get
                Return Me.basicField
            End Get
            Set
                Me.basicField = value
            End Set
        End Property

        Public Property customerJoin() As CustomerSearchBasic
            Get
                Return Me.customerJoinField
            End Get
            Set
                Me.customerJoinField = value
            End Set
        End Property

        Public Property subsidiaryJoin() As SubsidiarySearchBasic
            Get
                Return Me.subsidiaryJoinField
            End Get
            Set
                Me.subsidiaryJoinField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute("customSearchJoin")>  _
        Public Property customSearchJoin() As CustomSearchJoin()
            Get
                Return Me.customSearchJoinField
            End Get
            Set
                Me.customSearchJoinField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Customer-side counterpart of the vendor relationship filters. It shares balance, entity, the
    ''' id filters, isPrimarySub, primaryCurrency, subsidiary and unbilledOrders and adds
    ''' depositBalance. It has no base-currency, credit-limit, in-transit, tax-item or base-amount
    ''' filters, so code moving criteria from the vendor filter set must drop those.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Public Class CustomerSubsidiaryRelationshipSearchBasic
        Inherits SearchRecordBasic

        Private balanceField As SearchDoubleField

        ''' <summary>
        ''' depositBalance is a double filter found only in the customer filter set.
        ''' </summary>
        Private depositBalanceField As SearchDoubleField

        Private entityField As SearchMultiSelectField

        Private externalIdField As SearchMultiSelectField

        Private externalIdStringField As SearchStringField

        Private internalIdField As SearchMultiSelectField

        Private internalIdNumberField As SearchLongField

        ''' <summary>
        ''' As on the vendor side, Nothing omits this boolean filter rather than filtering for
        ''' false.
        ''' </summary>
        Private isPrimarySubField As SearchBooleanField

        Private primaryCurrencyField As SearchMultiSelectField

        Private subsidiaryField As SearchMultiSelectField

        Private unbilledOrdersField As SearchDoubleField

        Private customFieldListField() As SearchCustomField

        Public Property balance() As SearchDoubleField
            Get
                Return Me.balanceField
            End Get
            Set
                Me.balanceField = value
            End Set
        End Property

        Public Property depositBalance() As SearchDoubleField
            Get
                Return Me.depositBalanceField
            End Get
            Set
                Me.depositBalanceField = value
            End Set
        End Property

        Public Property entity() As SearchMultiSelectField
            Get
                Return Me.entityField
            End Get
            Set
                Me.entityField = value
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

        Public Property externalIdString() As SearchStringField
            Get
                Return Me.externalIdStringField
            End Get
            Set
                Me.externalIdStringField = value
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

        Public Property internalIdNumber() As SearchLongField
            Get
                Return Me.internalIdNumberField
            End Get
            Set
                Me.internalIdNumberField = value
            End Set
        End Property

        Public Property isPrimarySub() As SearchBooleanField
            Get
                Return Me.isPrimarySubField
            End Get
            Set
                Me.isPrimarySubField = value
            End Set
        End Property

        Public Property primaryCurrency() As SearchMultiSelectField
            Get
                Return Me.primaryCurrencyField
            End Get
            Set
                Me.primaryCurrencyField = value
            End Set
        End Property

        Public Property subsidiary() As SearchMultiSelectField
            Get
                Return Me.subsidiaryField
            End Get
            Set
                Me.subsidiaryField = value
            End Set
        End Property

        Public Property unbilledOrders() As SearchDoubleField
            Get
                Return Me.unbilledOrdersField
            End Get
            Set
                Me.unbilledOrdersField = value
            End Set
        End Property

        ''' <summary>
        ''' Custom-field criteria written as customField items inside a customFieldList wrapper; an
        ''' empty array still emits the empty wrapper.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayItemAttribute("customField", [Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com", IsNullable:=false)>  _
        Public Property customFieldList() As SearchCustomField()
            Get
                Return Me.customFieldListField
            End Get
            Set
                Me.customFieldListField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Advanced search for billing accounts in the relationships namespace, with criteria, a
    ''' BillingAccountSearchRow column set and the two saved-search attributes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:relationships_2023_2.lists.webservices.netsuite.com")>  _
    Public Class BillingAccountSearchAdvanced
        Inherits SearchRecord

        ''' <summary>
        ''' Holds a BillingAccountSearch, so the customer and job joins travel inside the criteria
        ''' rather than on this wrapper.
        ''' </summary>
        Private criteriaField As BillingAccountSearch

        Private columnsField As BillingAccountSearchRow

        Private savedSearchIdField As String

        Private savedSearchScriptIdField As String

        Public Property criteria() As BillingAccountSearch
            Get
                Return Me.criteriaField
            End Get
            Set
                Me.criteriaField = value
            End Set
        End Property

        Public Property columns() As BillingAccountSearchRow
            Get
                Return Me.columnsField
            End Get
            Set
                Me.columnsField = value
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

        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property savedSearchScriptId() As String
            Get
                Return Me.savedSearchScriptIdField
            End Get
            Set
                Me.savedSearchScriptIdField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Criteria container for billing accounts. It pairs the basic filters with customer and job
    ''' joins plus custom joins. Each join is optional and written only when set.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:relationships_2023_2.lists.webservices.netsuite.com")>  _
    Public Class BillingAccountSearch
        Inherits SearchRecord

        Private basicField As BillingAccountSearchBasic

        Private customerJoinField As CustomerSearchBasic

        ''' <summary>
        ''' The job join is typed JobSearchBasic, so job criteria are built with that class and
        ''' nested here whole.
        ''' </summary>
        Private jobJoinField As JobSearchBasic

        Private customSearchJoinField() As CustomSearchJoin

        Public Property basic() As BillingAccountSearchBasic
            Get
                Return Me.basicField
            End Get
            Set
                Me.basicField = value
            End Set
        End Property

        Public Property customerJoin() As CustomerSearchBasic
            Get
                Return Me.customerJoinField
            End Get
            Set
                Me.customerJoinField = value
            End Set
        End Property

        Public Property jobJoin() As JobSearchBasic
            Get
                Return Me.jobJoinField
            End Get
            Set
                Me.jobJoinField = value
            End Set
        End Property

        ''' <summary>
        ''' Each custom join becomes a sibling customSearchJoin element after the typed joins, with
        ''' no wrapper around them.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("customSearchJoin")>  _
        Public Property customSearchJoin() As CustomSearchJoin()
            Get
                Return Me.customSearchJoinField
            End Get
            Set
                Me.customSearchJoinField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Criteria container with only the basic filters and custom joins; it declares no joins to
    ''' other record types, so related-record criteria can reach it only through customSearchJoin.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:relationships_2023_2.lists.webservices.netsuite.com")>  _
    Public Class OriginatingLeadSearch
        Inherits SearchRecord

        ''' <summary>
        ''' Typed OriginatingLeadSearchBasic; leaving it Nothing sends this search with no basic
        ''' criteria element.
        ''' </summary>
        Private basicField As OriginatingLeadSearchBasic

        Private customSearchJoinField() As CustomSearchJoin

        Public Property basic() As OriginatingLeadSearchBasic
            Get
                Return Me.basicField
            End Get
            Set
                Me.basicField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute("customSearchJoin")>  _
        Public Property customSearchJoin() As CustomSearchJoin()
            Get
                Return Me.customSearchJoinField
            End Get
            Set
                Me.customSearchJoinField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Advanced search for job types, with criteria, a JobTypeSearchRow column set and the
    ''' saved-search attributes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:relationships_2023_2.lists.webservices.netsuite.com")>  _
    Public Class JobTypeSearchAdvanced
        Inherits SearchRecord

        Private criteriaField As JobTypeSearch

        Private columnsField As JobTypeSearchRow

        Private savedSearchIdField As String

        Private savedSearchScriptIdField As String

        Public Property criteria() As JobTypeSearch
            Get
                Return Me.criteriaField
            End Get
            Set
                Me.criteriaField = value
            End Set
        End Property

        Public Property columns() As JobTypeSearchRow
            Get
                Return Me.columnsField
            End Get
            Set
                Me.columnsField = value
            End Set
        End Property

        ''' <summary>
        ''' Written as an attribute on the advanced element; neither this nor savedSearchScriptId is
        ''' checked against criteria or columns.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property savedSearchId() As String
            Get
                Return Me.savedSearchIdField
            End Get
            Set
                Me.savedSearchIdField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property savedSearchScriptId() As String
            Get
                Return Me.savedSearchScriptIdField
            End Get
            Set
                Me.savedSearchScriptIdField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Criteria container for job types. It holds only the basic filters and an employee-typed
    ''' userJoin and has no customSearchJoin member, so custom joins cannot be attached through this
    ''' class.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:relationships_2023_2.lists.webservices.netsuite.com")>  _
    Public Class JobTypeSearch
        Inherits SearchRecord

        Private basicField As JobTypeSearchBasic

        ''' <summary>
        ''' Typed EmployeeSearchBasic, the same type the cost-template search uses for its userJoin.
        ''' </summary>
        Private userJoinField As EmployeeSearchBasic

        Public Property basic() As JobTypeSearchBasic
            Get
                Return Me.basicField
            End Get
            Set
                Me.basicField = value
            End Set
        End Property

        Public Property userJoin() As EmployeeSearchBasic
            Get
                Return Me.userJoinField
            End Get
            Set
                Me.userJoinField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Filters for job types. It has no customFieldList member, so custom-field criteria cannot be
    ''' expressed through this class, unlike the other Basic classes here.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Public Class JobTypeSearchBasic
        Inherits SearchRecordBasic

        Private externalIdField As SearchMultiSelectField

        Private externalIdStringField As SearchStringField

        Private internalIdField As SearchMultiSelectField

        Private internalIdNumberField As SearchLongField

        Private isInactiveField As SearchBooleanField

        Private nameField As SearchStringField

        ''' <summary>
        ''' parent is a multi-select filter, so several parent references can be supplied in one
        ''' criterion. The class itself does nothing with any hierarchy.
        ''' </summary>
        Private parentField As SearchMultiSelectField

        Public Property externalId() As SearchMultiSelectField
            Get
                Return Me.externalIdField
            End Get
            Set
                Me.externalIdField = value
            End Set
        End Property

        Public Property externalIdString() As SearchStringField
            Get
                Return Me.externalIdStringField
            End Get
            Set
                Me.externalIdStringField = value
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

        Public Property internalIdNumber() As SearchLongField
            Get
                Return Me.internalIdNumberField
            End Get
            Set
                Me.internalIdNumberField = value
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

        Public Property name() As SearchStringField
            Get
                Return Me.nameField
            End Get
            Set
                Me.nameField = value
            End Set
        End Property

        Public Property parent() As SearchMultiSelectField
            Get
                Return Me.parentField
            End Get
            Set
                Me.parentField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Advanced search for job statuses, laid out like the job-type wrapper with its own criteria
    ''' and JobStatusSearchRow column types.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:relationships_2023_2.lists.webservices.netsuite.com")>  _
    Public Class JobStatusSearchAdvanced
        Inherits SearchRecord

        ''' <summary>
        ''' Holds a JobStatusSearch; as elsewhere, the reference is stored as given.
        ''' </summary>
        Private criteriaField As JobStatusSearch

        Private columnsField As JobStatusSearchRow

        Private savedSearchIdField As String

        Private savedSearchScriptIdField As String

        Public Property criteria() As JobStatusSearch
            Get
                Return Me.criteriaField
            End Get
            Set
                Me.criteriaField = value
            End Set
        End Property

        Public Property columns() As JobStatusSearchRow
            Get
                Return Me.columnsField
            End Get
            Set
                Me.columnsField = value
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

        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property savedSearchScriptId() As String
            Get
                Return Me.savedSearchScriptIdField
            End Get
            Set
                Me.savedSearchScriptIdField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Criteria container for job statuses. Like JobTypeSearch, it carries only basic filters and
    ''' an employee-typed userJoin, with no custom-join member.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:relationships_2023_2.lists.webservices.netsuite.com")>  _
    Public Class JobStatusSearch
        Inherits SearchRecord

        Private basicField As JobStatusSearchBasic

        Private userJoinField As EmployeeSearchBasic

        Public Property basic() As JobStatusSearchBasic
            Get
                Return Me.basicField
            End Get
            Set
                Me.basicField = value
            End Set
        End Property

        ''' <summary>
        ''' Written only when set; otherwise the search carries no employee criteria.
        ''' </summary>
        Public Property userJoin() As EmployeeSearchBasic
            Get
                Return Me.userJoinField
            End Get
            Set
                Me.userJoinField = value
            End Set
        End Property
    End Class

End Namespace
