' Models one item search result row as an XmlSerializer-bound container. The basic property holds
' the item's own columns, each ...Join property holds the columns returned from one joined record
' type, and customSearchJoin holds repeated custom joins. Every property maps to a child element
' of the same name, written in declaration order after any inherited elements. The accessors only
' store and return references, so a row may carry any subset of joins and each join that is not
' returned stays Nothing. Several joins share a column type and are told apart only by element
' name.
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
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class ItemSearchRow
        Inherits SearchRow
        
        ''' <summary>
        ''' Item columns for the row itself. correlatedItemJoin, memberItemJoin and parentJoin use
        ''' the same type to carry columns of other items related to it.
        ''' </summary>
        Private basicField As ItemSearchRowBasic
        
        ''' <summary>
        ''' Typed as RevRecTemplateSearchRowBasic although the element is named
        ''' accountingBookRevRecScheduleJoin; the element name, not the type, decides where the
        ''' value is serialized.
        ''' </summary>
        Private accountingBookRevRecScheduleJoinField As RevRecTemplateSearchRowBasic
        
        Private assemblyItemBillOfMaterialsJoinField As AssemblyItemBomSearchRowBasic
        
        Private binNumberJoinField As BinSearchRowBasic
        
        ''' <summary>
        ''' binOnHandJoin and inventoryNumberBinOnHandJoin use different column types, so values
        ''' from one cannot be assigned to the other.
        ''' </summary>
        Private binOnHandJoinField As ItemBinNumberSearchRowBasic
        
        ''' <summary>
        ''' Shares ItemSearchRowBasic with basic; only the element name tells the related item's
        ''' columns apart from the row's own.
        ''' </summary>
        Private correlatedItemJoinField As ItemSearchRowBasic
        
        ''' <summary>
        ''' effectiveRevisionJoin and obsoleteRevisionJoin both use ItemRevisionSearchRowBasic and
        ''' differ only in the element they bind to.
        ''' </summary>
        Private effectiveRevisionJoinField As ItemRevisionSearchRowBasic
        
        Private fileJoinField As FileSearchRowBasic
        
        ''' <summary>
        ''' Holds MerchandiseHierarchyNodeSearchRowBasic columns; Nothing until it is set or read
        ''' from a hierarchyNodeJoin element.
        ''' </summary>
        Private hierarchyNodeJoinField As MerchandiseHierarchyNodeSearchRowBasic
        
        Private inventoryDetailJoinField As InventoryDetailSearchRowBasic
        
        ''' <summary>
        ''' inventoryLocationJoin and preferredLocationJoin share LocationSearchRowBasic. Swapping
        ''' the two assignments would compile but put the columns under the wrong element.
        ''' </summary>
        Private inventoryLocationJoinField As LocationSearchRowBasic
        
        Private inventoryNumberJoinField As InventoryNumberSearchRowBasic
        
        Private inventoryNumberBinOnHandJoinField As InventoryNumberBinSearchRowBasic
        
        Private memberItemJoinField As ItemSearchRowBasic
        
        Private obsoleteRevisionJoinField As ItemRevisionSearchRowBasic
        
        Private parentJoinField As ItemSearchRowBasic
        
        Private preferredLocationJoinField As LocationSearchRowBasic
        
        ''' <summary>
        ''' preferredVendorJoin and vendorJoin share VendorSearchRowBasic but are separate elements
        ''' in the XML.
        ''' </summary>
        Private preferredVendorJoinField As VendorSearchRowBasic
        
        Private pricingJoinField As PricingSearchRowBasic
        
        ''' <summary>
        ''' shopperJoin reuses CustomerSearchRowBasic, so customer-shaped columns appear under the
        ''' shopperJoin element name.
        ''' </summary>
        Private shopperJoinField As CustomerSearchRowBasic
        
        Private transactionJoinField As TransactionSearchRowBasic
        
        Private userJoinField As EmployeeSearchRowBasic
        
        Private userNotesJoinField As NoteSearchRowBasic
        
        Private vendorJoinField As VendorSearchRowBasic
        
        ''' <summary>
        ''' No initializer, so the array is Nothing rather than empty on a new row.
        ''' </summary>
        Private customSearchJoinField() As CustomSearchRowBasic
        
        ''' <summary>
        ''' Pure accessor with no validation; assigning Nothing drops the basic element from the
        ''' next serialized output.
        ''' </summary>
        Public Property basic() As ItemSearchRowBasic
            Get
                Return Me.basicField
            End Get
            Set
                Me.basicField = value
            End Set
        End Property
        
        Public Property accountingBookRevRecScheduleJoin() As RevRecTemplateSearchRowBasic
            Get
                Return Me.accountingBookRevRecScheduleJoinField
            End Get
            Set
                Me.accountingBookRevRecScheduleJoinField = value
            End Set
        End Property
        
        Public Property assemblyItemBillOfMaterialsJoin() As AssemblyItemBomSearchRowBasic
            Get
                Return Me.assemblyItemBillOfMaterialsJoinField
            End Get
            Set
                Me.assemblyItemBillOfMaterialsJoinField = value
            End Set
        End Property
        
        Public Property binNumberJoin() As BinSearchRowBasic
            Get
                Return Me.binNumberJoinField
            End Get
            Set
                Me.binNumberJoinField = value
            End Set
        End Property
        
        Public Property binOnHandJoin() As ItemBinNumberSearchRowBasic
            Get
                Return Me.binOnHandJoinField
            End Get
            Set
                Me.binOnHandJoinField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The code does no identity checks, so this may be set to the same instance as basic. Both
        ''' elements would then carry the same columns.
        ''' </summary>
        Public Property correlatedItemJoin() As ItemSearchRowBasic
            Get
                Return Me.correlatedItemJoinField
            End Get
            Set
                Me.correlatedItemJoinField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The getter returns the stored reference, so edits to the returned object change this
        ''' row's serialized output.
        ''' </summary>
        Public Property effectiveRevisionJoin() As ItemRevisionSearchRowBasic
            Get
                Return Me.effectiveRevisionJoinField
            End Get
            Set
                Me.effectiveRevisionJoinField = value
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
        
        Public Property hierarchyNodeJoin() As MerchandiseHierarchyNodeSearchRowBasic
            Get
                Return Me.hierarchyNodeJoinField
            End Get
            Set
                Me.hierarchyNodeJoinField = value
            End Set
        End Property
        
        Public Property inventoryDetailJoin() As InventoryDetailSearchRowBasic
            Get
                Return Me.inventoryDetailJoinField
            End Get
            Set
                Me.inventoryDetailJoinField = value
            End Set
        End Property
        
        Public Property inventoryLocationJoin() As LocationSearchRowBasic
            Get
                Return Me.inventoryLocationJoinField
            End Get
            Set
                Me.inventoryLocationJoinField = value
            End Set
        End Property
        
        Public Property inventoryNumberJoin() As InventoryNumberSearchRowBasic
            Get
                Return Me.inventoryNumberJoinField
            End Get
            Set
                Me.inventoryNumberJoinField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Distinct from binOnHandJoin: it binds to the inventoryNumberBinOnHandJoin element and
        ''' has its own column type.
        ''' </summary>
        Public Property inventoryNumberBinOnHandJoin() As InventoryNumberBinSearchRowBasic
            Get
                Return Me.inventoryNumberBinOnHandJoinField
            End Get
            Set
                Me.inventoryNumberBinOnHandJoinField = value
            End Set
        End Property
        
        Public Property memberItemJoin() As ItemSearchRowBasic
            Get
                Return Me.memberItemJoinField
            End Get
            Set
                Me.memberItemJoinField = value
            End Set
        End Property
        
        Public Property obsoleteRevisionJoin() As ItemRevisionSearchRowBasic
            Get
                Return Me.obsoleteRevisionJoinField
            End Get
            Set
                Me.obsoleteRevisionJoinField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Parent item's columns, in the same column type as basic; Nothing when the parentJoin
        ''' element is absent.
        ''' </summary>
        Public Property parentJoin() As ItemSearchRowBasic
            Get
                Return Me.parentJoinField
            End Get
            Set
                Me.parentJoinField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Reads and writes only preferredLocationJoinField; inventoryLocationJoin is unaffected.
        ''' </summary>
        Public Property preferredLocationJoin() As LocationSearchRowBasic
            Get
                Return Me.preferredLocationJoinField
            End Get
            Set
                Me.preferredLocationJoinField = value
            End Set
        End Property
        
        Public Property preferredVendorJoin() As VendorSearchRowBasic
            Get
                Return Me.preferredVendorJoinField
            End Get
            Set
                Me.preferredVendorJoinField = value
            End Set
        End Property
        
        Public Property pricingJoin() As PricingSearchRowBasic
            Get
                Return Me.pricingJoinField
            End Get
            Set
                Me.pricingJoinField = value
            End Set
        End Property
        
        Public Property shopperJoin() As CustomerSearchRowBasic
            Get
                Return Me.shopperJoinField
            End Get
            Set
                Me.shopperJoinField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Transaction columns joined to the item, stored as one object per row, not as a list.
        ''' </summary>
        Public Property transactionJoin() As TransactionSearchRowBasic
            Get
                Return Me.transactionJoinField
            End Get
            Set
                Me.transactionJoinField = value
            End Set
        End Property
        
        ''' <summary>
        ''' userJoin and userNotesJoin are independent; setting one leaves the other untouched.
        ''' </summary>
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
        ''' Separate from preferredVendorJoin; assigning one does not fill the other.
        ''' </summary>
        Public Property vendorJoin() As VendorSearchRowBasic
            Get
                Return Me.vendorJoinField
            End Get
            Set
                Me.vendorJoinField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Unlike the single-object joins above, this binds to repeated customSearchJoin elements.
        ''' A row with three of them deserializes to a three-item array in document order.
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
    
End Namespace
