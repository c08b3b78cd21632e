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
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Public Class ItemDemandPlanSearchRowBasic
        Inherits SearchRowBasic
        
        Private alternateSourceItemField() As SearchColumnSelectField
        
        Private analysisDurationField() As SearchColumnLongField
        
        Private demandDateField() As SearchColumnDateField
        
        Private externalIdField() As SearchColumnSelectField
        
        Private internalIdField() As SearchColumnSelectField
        
        Private itemField() As SearchColumnSelectField
        
        Private lastModifiedDateField() As SearchColumnDateField
        
        Private locationField() As SearchColumnSelectField
        
        Private memoField() As SearchColumnStringField
        
        Private projectionDurationField() As SearchColumnLongField
        
        Private projectionIntervalField() As SearchColumnStringField
        
        Private projectionMethodField() As SearchColumnStringField
        
        Private projectionStartDateField() As SearchColumnDateField
        
        Private quantityField() As SearchColumnDoubleField
        
        Private quantityUomField() As SearchColumnDoubleField
        
        Private subsidiaryField() As SearchColumnSelectField
        
        Private unitsField() As SearchColumnSelectField
        
        Private customFieldListField() As SearchColumnCustomField
        
        <System.Xml.Serialization.XmlElementAttribute("alternateSourceItem")>  _
        Public Property alternateSourceItem() As SearchColumnSelectField()
            Get
                Return Me.alternateSourceItemField
            End Get
            Set
                Me.alternateSourceItemField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("analysisDuration")>  _
        Public Property analysisDuration() As SearchColumnLongField()
            Get
                Return Me.analysisDurationField
            End Get
            Set
                Me.analysisDurationField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("demandDate")>  _
        Public Property demandDate() As SearchColumnDateField()
            Get
                Return Me.demandDateField
            End Get
            Set
                Me.demandDateField = value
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
        
        <System.Xml.Serialization.XmlElementAttribute("location")>  _
        Public Property location() As SearchColumnSelectField()
            Get
                Return Me.locationField
            End Get
            Set
                Me.locationField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("memo")>  _
        Public Property memo() As SearchColumnStringField()
            Get
                Return Me.memoField
            End Get
            Set
                Me.memoField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("projectionDuration")>  _
        Public Property projectionDuration() As SearchColumnLongField()
            Get
                Return Me.projectionDurationField
            End Get
            Set
                Me.projectionDurationField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("projectionInterval")>  _
        Public Property projectionInterval() As SearchColumnStringField()
            Get
                Return Me.projectionIntervalField
            End Get
            Set
                Me.projectionIntervalField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("projectionMethod")>  _
        Public Property projectionMethod() As SearchColumnStringField()
            Get
                Return Me.projectionMethodField
            End Get
            Set
                Me.projectionMethodField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("projectionStartDate")>  _
        Public Property projectionStartDate() As SearchColumnDateField()
            Get
                Return Me.projectionStartDateField
            End Get
            Set
                Me.projectionStartDateField = value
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
        
        <System.Xml.Serialization.XmlElementAttribute("quantityUom")>  _
        Public Property quantityUom() As SearchColumnDoubleField()
            Get
                Return Me.quantityUomField
            End Get
            Set
                Me.quantityUomField = value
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
        
        <System.Xml.Serialization.XmlElementAttribute("units")>  _
        Public Property units() As SearchColumnSelectField()
            Get
                Return Me.unitsField
            End Get
            Set
                Me.unitsField = value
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
    Public Class CustomerMessageSearchRowBasic
        Inherits SearchRowBasic
        
        Private descriptionField() As SearchColumnStringField
        
        Private externalIdField() As SearchColumnSelectField
        
        Private internalIdField() As SearchColumnSelectField
        
        Private isInactiveField() As SearchColumnBooleanField
        
        Private nameField() As SearchColumnStringField
        
        Private preferredField() As SearchColumnStringField
        
        <System.Xml.Serialization.XmlElementAttribute("description")>  _
        Public Property description() As SearchColumnStringField()
            Get
                Return Me.descriptionField
            End Get
            Set
                Me.descriptionField = value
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
        
        <System.Xml.Serialization.XmlElementAttribute("isInactive")>  _
        Public Property isInactive() As SearchColumnBooleanField()
            Get
                Return Me.isInactiveField
            End Get
            Set
                Me.isInactiveField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("name")>  _
        Public Property name() As SearchColumnStringField()
            Get
                Return Me.nameField
            End Get
            Set
                Me.nameField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("preferred")>  _
        Public Property preferred() As SearchColumnStringField()
            Get
                Return Me.preferredField
            End Get
            Set
                Me.preferredField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Public Class OtherNameCategorySearchRowBasic
        Inherits SearchRowBasic
        
        Private externalIdField() As SearchColumnSelectField
        
        Private internalIdField() As SearchColumnSelectField
        
        Private isInactiveField() As SearchColumnBooleanField
        
        Private nameField() As SearchColumnStringField
        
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
        
        <System.Xml.Serialization.XmlElementAttribute("isInactive")>  _
        Public Property isInactive() As SearchColumnBooleanField()
            Get
                Return Me.isInactiveField
            End Get
            Set
                Me.isInactiveField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("name")>  _
        Public Property name() As SearchColumnStringField()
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
    Public Class PricingSearchRowBasic
        Inherits SearchRowBasic
        
        Private currencyField() As SearchColumnSelectField
        
        Private customerField() As SearchColumnSelectField
        
        Private internalIdField() As SearchColumnSelectField
        
        Private itemField() As SearchColumnSelectField
        
        Private maximumQuantityField() As SearchColumnDoubleField
        
        Private minimumQuantityField() As SearchColumnDoubleField
        
        Private priceLevelField() As SearchColumnSelectField
        
        Private quantityRangeField() As SearchColumnStringField
        
        Private saleUnitField() As SearchColumnSelectField
        
        Private unitPriceField() As SearchColumnDoubleField
        
        <System.Xml.Serialization.XmlElementAttribute("currency")>  _
        Public Property currency() As SearchColumnSelectField()
            Get
                Return Me.currencyField
            End Get
            Set
                Me.currencyField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("customer")>  _
        Public Property customer() As SearchColumnSelectField()
            Get
                Return Me.customerField
            End Get
            Set
                Me.customerField = value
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
        
        <System.Xml.Serialization.XmlElementAttribute("maximumQuantity")>  _
        Public Property maximumQuantity() As SearchColumnDoubleField()
            Get
                Return Me.maximumQuantityField
            End Get
            Set
                Me.maximumQuantityField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("minimumQuantity")>  _
        Public Property minimumQuantity() As SearchColumnDoubleField()
            Get
                Return Me.minimumQuantityField
            End Get
            Set
                Me.minimumQuantityField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("priceLevel")>  _
        Public Property priceLevel() As SearchColumnSelectField()
            Get
                Return Me.priceLevelField
            End Get
            Set
                Me.priceLevelField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("quantityRange")>  _
        Public Property quantityRange() As SearchColumnStringField()
            Get
                Return Me.quantityRangeField
            End Get
            Set
                Me.quantityRangeField = value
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
        
        <System.Xml.Serialization.XmlElementAttribute("unitPrice")>  _
        Public Property unitPrice() As SearchColumnDoubleField()
            Get
                Return Me.unitPriceField
            End Get
            Set
                Me.unitPriceField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Public Class ItemBinNumberSearchRowBasic
        Inherits SearchRowBasic
        
        Private binNumberField() As SearchColumnSelectField
        
        Private locationField() As SearchColumnSelectField
        
        Private quantityAvailableField() As SearchColumnDoubleField
        
        Private quantityOnHandField() As SearchColumnDoubleField
        
        <System.Xml.Serialization.XmlElementAttribute("binNumber")>  _
        Public Property binNumber() As SearchColumnSelectField()
            Get
                Return Me.binNumberField
            End Get
            Set
                Me.binNumberField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("location")>  _
        Public Property location() As SearchColumnSelectField()
            Get
                Return Me.locationField
            End Get
            Set
                Me.locationField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("quantityAvailable")>  _
        Public Property quantityAvailable() As SearchColumnDoubleField()
            Get
                Return Me.quantityAvailableField
            End Get
            Set
                Me.quantityAvailableField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("quantityOnHand")>  _
        Public Property quantityOnHand() As SearchColumnDoubleField()
            Get
                Return Me.quantityOnHandField
            End Get
            Set
                Me.quantityOnHandField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Public Class InventoryNumberBinSearchRowBasic
        Inherits SearchRowBasic
        
        Private binNumberField() As SearchColumnSelectField
        
        Private inventoryNumberField() As SearchColumnSelectField
        
        Private locationField() As SearchColumnSelectField
        
        Private quantityAvailableField() As SearchColumnDoubleField
        
        Private quantityOnHandField() As SearchColumnDoubleField
        
        <System.Xml.Serialization.XmlElementAttribute("binNumber")>  _
        Public Property binNumber() As SearchColumnSelectField()
            Get
                Return Me.binNumberField
            End Get
            Set
                Me.binNumberField = value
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
        
        <System.Xml.Serialization.XmlElementAttribute("location")>  _
        Public Property location() As SearchColumnSelectField()
            Get
                Return Me.locationField
            End Get
            Set
                Me.locationField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("quantityAvailable")>  _
        Public Property quantityAvailable() As SearchColumnDoubleField()
            Get
                Return Me.quantityAvailableField
            End Get
            Set
                Me.quantityAvailableField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("quantityOnHand")>  _
        Public Property quantityOnHand() As SearchColumnDoubleField()
            Get
                Return Me.quantityOnHandField
            End Get
            Set
                Me.quantityOnHandField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Public Class InventoryNumberSearchRowBasic
        Inherits SearchRowBasic
        
        Private expirationDateField() As SearchColumnDateField
        
        Private externalIdField() As SearchColumnSelectField
        
        Private internalIdField() As SearchColumnSelectField
        
        Private inventoryNumberField() As SearchColumnStringField
        
        Private isonhandField() As SearchColumnBooleanField
        
        Private itemField() As SearchColumnSelectField
        
        Private locationField() As SearchColumnSelectField
        
        Private memoField() As SearchColumnStringField
        
        Private quantityavailableField() As SearchColumnDoubleField
        
        Private quantityintransitField() As SearchColumnDoubleField
        
        Private quantityonhandField() As SearchColumnDoubleField
        
        Private quantityonorderField() As SearchColumnDoubleField
        
        Private customFieldListField() As SearchColumnCustomField
        
        <System.Xml.Serialization.XmlElementAttribute("expirationDate")>  _
        Public Property expirationDate() As SearchColumnDateField()
            Get
                Return Me.expirationDateField
            End Get
            Set
                Me.expirationDateField = value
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
        Public Property inventoryNumber() As SearchColumnStringField()
            Get
                Return Me.inventoryNumberField
            End Get
            Set
                Me.inventoryNumberField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("isonhand")>  _
        Public Property isonhand() As SearchColumnBooleanField()
            Get
                Return Me.isonhandField
            End Get
            Set
                Me.isonhandField = value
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
        
        <System.Xml.Serialization.XmlElementAttribute("location")>  _
        Public Property location() As SearchColumnSelectField()
            Get
                Return Me.locationField
            End Get
            Set
                Me.locationField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("memo")>  _
        Public Property memo() As SearchColumnStringField()
            Get
                Return Me.memoField
            End Get
            Set
                Me.memoField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("quantityavailable")>  _
        Public Property quantityavailable() As SearchColumnDoubleField()
            Get
                Return Me.quantityavailableField
            End Get
            Set
                Me.quantityavailableField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("quantityintransit")>  _
        Public Property quantityintransit() As SearchColumnDoubleField()
            Get
                Return Me.quantityintransitField
            End Get
            Set
                Me.quantityintransitField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("quantityonhand")>  _
        Public Property quantityonhand() As SearchColumnDoubleField()
            Get
                Return Me.quantityonhandField
            End Get
            Set
                Me.quantityonhandField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("quantityonorder")>  _
        Public Property quantityonorder() As SearchColumnDoubleField()
            Get
                Return Me.quantityonorderField
            End Get
            Set
                Me.quantityonorderField = value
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
    Public Class PricingGroupSearchRowBasic
        Inherits SearchRowBasic
        
        Private externalIdField() As SearchColumnSelectField
        
        Private internalIdField() As SearchColumnSelectField
        
        Private isInactiveField() As SearchColumnBooleanField
        
        Private nameField() As SearchColumnStringField
        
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
        
        <System.Xml.Serialization.XmlElementAttribute("isInactive")>  _
        Public Property isInactive() As SearchColumnBooleanField()
            Get
                Return Me.isInactiveField
            End Get
            Set
                Me.isInactiveField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("name")>  _
        Public Property name() As SearchColumnStringField()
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
    Public Class CustomListSearchRowBasic
        Inherits SearchRowBasic
        
        Private descriptionField() As SearchColumnStringField
        
        Private internalIdField() As SearchColumnSelectField
        
        Private isInactiveField() As SearchColumnBooleanField
        
        Private isOrderedField() As SearchColumnBooleanField
        
        Private nameField() As SearchColumnStringField
        
        Private ownerField() As SearchColumnSelectField
        
        Private scriptIdField() As SearchColumnStringField
        
        <System.Xml.Serialization.XmlElementAttribute("description")>  _
        Public Property description() As SearchColumnStringField()
            Get
                Return Me.descriptionField
            End Get
            Set
                Me.descriptionField = value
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
        
        <System.Xml.Serialization.XmlElementAttribute("isInactive")>  _
        Public Property isInactive() As SearchColumnBooleanField()
            Get
                Return Me.isInactiveField
            End Get
            Set
                Me.isInactiveField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("isOrdered")>  _
        Public Property isOrdered() As SearchColumnBooleanField()
            Get
                Return Me.isOrderedField
            End Get
            Set
                Me.isOrderedField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("name")>  _
        Public Property name() As SearchColumnStringField()
            Get
                Return Me.nameField
            End Get
            Set
                Me.nameField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("owner")>  _
        Public Property owner() As SearchColumnSelectField()
            Get
                Return Me.ownerField
            End Get
            Set
                Me.ownerField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("scriptId")>  _
        Public Property scriptId() As SearchColumnStringField()
            Get
                Return Me.scriptIdField
            End Get
            Set
                Me.scriptIdField = value
            End Set
        End Property
    End Class
    
End Namespace
