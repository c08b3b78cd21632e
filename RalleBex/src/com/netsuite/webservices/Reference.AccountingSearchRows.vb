' Defines the row shapes that XML search results for accounting-list records are read into, with
' one class per record kind and each class deriving from SearchRow. Every class has a basic
' property that holds the record's own returned columns. Most classes add join properties that
' hold columns from related records, and seven also add a customSearchJoin array. The accessors
' only store and hand back references, so the XmlSerializer builds a row by setting properties as
' it meets matching child elements, and callers read them afterward. A property stays Nothing
' whenever its element was absent, and no code here requires any property to be set.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace com.netsuite.webservices
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     Serializable(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class BomSearchRow
        Inherits SearchRow
        
        ''' <summary>
        ''' Backing store for basic. It starts as Nothing and stays that way until the serializer
        ''' meets a basic element or a caller assigns one. The class is marked Serializable, so
        ''' runtime formatters that work on fields record this private name. Renaming the field
        ''' would break data saved that way, even though the XML output, which follows the public
        ''' property names, would not change.
        ''' </summary>
        Private basicField As BomSearchRowBasic
        
        ''' <summary>
        ''' Holds the columns joined from the assembly item. Its type,
        ''' AssemblyItemBomSearchRowBasic, is separate from the ItemSearchRowBasic that the itemJoin
        ''' members further down use, so code that reads item columns must handle the two shapes
        ''' apart.
        ''' </summary>
        Private assemblyItemJoinField As AssemblyItemBomSearchRowBasic
        
        ''' <summary>
        ''' Holds the columns joined from the revision record. It is Nothing when the response
        ''' carried no revisionJoin element.
        ''' </summary>
        Private revisionJoinField As BomRevisionSearchRowBasic
        
        ''' <summary>
        ''' Uses the same TransactionSearchRowBasic shape as CostCategorySearchRow.transactionJoin,
        ''' so one reader can serve both join members.
        ''' </summary>
        Private transactionJoinField As TransactionSearchRowBasic
        
        ''' <summary>
        ''' No initializer allocates this array, so it is Nothing until the serializer or a caller
        ''' fills it. Loops and indexing over customSearchJoin must check for Nothing first.
        ''' </summary>
        Private customSearchJoinField() As CustomSearchRowBasic
        
        '''<remarks/>
        Public Property basic() As BomSearchRowBasic
            Get
                ' Because no XmlElementAttribute renames this property, the serializer matches the
                ' element named basic to it. Renaming the property would leave incoming basic
                ' columns unread without raising any error.
                Return Me.basicField
            End Get
            Set
                ' Stores the value with no check. When it is Nothing, the XmlSerializer omits the
                ' basic element on output rather than writing an empty one.
                Me.basicField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property assemblyItemJoin() As AssemblyItemBomSearchRowBasic
            Get
                ' Returns whatever the serializer or the last assignment stored. Nothing here
                ' means the search did not return assembly item columns for this row.
                Return Me.assemblyItemJoinField
            End Get
            Set
                ' Assigning Nothing drops the join from this row, and its element is omitted the
                ' next time the row is serialized.
                Me.assemblyItemJoinField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property revisionJoin() As BomRevisionSearchRowBasic
            Get
                ' Filled from a revisionJoin child element. The property name is the element name
                ' the serializer looks for.
                Return Me.revisionJoinField
            End Get
            Set
                ' Accepts any value without checking. Nothing clears the revision join.
                Me.revisionJoinField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property transactionJoin() As TransactionSearchRowBasic
            Get
                ' Nothing unless the response carried transaction columns for this row.
                Return Me.transactionJoinField
            End Get
            Set
                ' Overwrites the previous join entirely. No merging takes place between the old
                ' value and the new one.
                Me.transactionJoinField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("customSearchJoin")>  _
        Public Property customSearchJoin() As CustomSearchRowBasic()
            Get
                ' Returns the field's array itself, and arrays are reference types, so writing
                ' into an element of the returned array edits this row. The XmlElementAttribute
                ' above makes the serializer treat each item as its own customSearchJoin element
                ' placed directly under the row, with no wrapping container element.
                Return Me.customSearchJoinField
            End Get
            Set
                ' Replaces the whole set of custom joins at once. For example, assigning a
                ' two-item array produces two sibling customSearchJoin elements on output, and
                ' assigning Nothing produces none.
                Me.customSearchJoinField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     Serializable(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class TaxTypeSearchRow
        Inherits SearchRow
        
        ''' <summary>
        ''' Its TaxTypeSearchRowBasic shape is the same one that SalesTaxItemSearchRow.taxTypeJoin
        ''' holds, so tax type columns arrive in one form whether they come from a direct search or
        ''' a join.
        ''' </summary>
        Private basicField As TaxTypeSearchRowBasic
        
        ''' <summary>
        ''' Uses EmployeeSearchRowBasic, which is the type of userJoin in every class of this file
        ''' that declares one (22 of the 28 classes).
        ''' </summary>
        Private userJoinField As EmployeeSearchRowBasic
        
        '''<remarks/>
        Public Property basic() As TaxTypeSearchRowBasic
            Get
                ' Returns Nothing when the response had no basic element for this row.
                Return Me.basicField
            End Get
            Set
                ' Stores the value as given. There is no validation and no change notification.
                Me.basicField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property userJoin() As EmployeeSearchRowBasic
            Get
                ' Filled only from a child element named userJoin. The property name fixes that
                ' element name.
                Return Me.userJoinField
            End Get
            Set
                ' Assigning Nothing removes the user join, and the element is not written on
                ' output.
                Me.userJoinField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     Serializable(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class SalesTaxItemSearchRow
        Inherits SearchRow
        
        ''' <summary>
        ''' Backing store for the sales tax item's own columns. It is read and written only through
        ''' basic.
        ''' </summary>
        Private basicField As SalesTaxItemSearchRowBasic
        
        ''' <summary>
        ''' Holds tax type columns in the same TaxTypeSearchRowBasic shape that
        ''' TaxTypeSearchRow.basic carries.
        ''' </summary>
        Private taxTypeJoinField As TaxTypeSearchRowBasic
        
        ''' <summary>
        ''' Nothing unless the response included userJoin columns for this item.
        ''' </summary>
        Private userJoinField As EmployeeSearchRowBasic
        
        ''' <summary>
        ''' Unallocated until it is set, so it must be checked for Nothing before enumeration.
        ''' </summary>
        Private customSearchJoinField() As CustomSearchRowBasic
        
        '''<remarks/>
        Public Property basic() As SalesTaxItemSearchRowBasic
            Get
                ' Returns the stored reference with no defaulting. An absent element yields
                ' Nothing, not an empty object.
                Return Me.basicField
            End Get
            Set
                ' Overwrites any earlier value. The serializer calls this once for each basic
                ' element it reads.
                Me.basicField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property taxTypeJoin() As TaxTypeSearchRowBasic
            Get
                ' The element name taxTypeJoin comes from this property's name. It must stay in
                ' step with the XML that the row is read from.
                Return Me.taxTypeJoinField
            End Get
            Set
                ' No check is made that the assigned columns belong to the same record as basic.
                ' Keeping them consistent is the caller's responsibility.
                Me.taxTypeJoinField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property userJoin() As EmployeeSearchRowBasic
            Get
                ' Returns Nothing when no user columns were returned.
                Return Me.userJoinField
            End Get
            Set
                ' Assigning Nothing clears the join.
                Me.userJoinField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("customSearchJoin")>  _
        Public Property customSearchJoin() As CustomSearchRowBasic()
            Get
                ' Hands back the same array instance held in the field, so changes to its items
                ' are visible through this row.
                Return Me.customSearchJoinField
            End Get
            Set
                ' Each item of the assigned array becomes one flat customSearchJoin element
                ' because of the XmlElementAttribute on this property. An empty array writes no
                ' elements.
                Me.customSearchJoinField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     Serializable(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class TaxGroupSearchRow
        Inherits SearchRow
        
        ''' <summary>
        ''' Holds the tax group's own columns. As in every class here, this class is partial, so
        ''' other declarations of TaxGroupSearchRow may add members without editing this one.
        ''' </summary>
        Private basicField As TaxGroupSearchRowBasic
        
        ''' <summary>
        ''' The only join this class offers, in the shared EmployeeSearchRowBasic shape.
        ''' </summary>
        Private userJoinField As EmployeeSearchRowBasic
        
        '''<remarks/>
        Public Property basic() As TaxGroupSearchRowBasic
            Get
                ' Nothing until it is set by the serializer or a caller.
                Return Me.basicField
            End Get
            Set
                ' Stores the value directly, with no copy and no validation step.
                Me.basicField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property userJoin() As EmployeeSearchRowBasic
            Get
                ' Returns the user join, or Nothing if the response lacked one.
                Return Me.userJoinField
            End Get
            Set
                ' Setting Nothing drops the join from later serialized output.
                Me.userJoinField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     Serializable(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class ConsolidatedExchangeRateSearchRow
        Inherits SearchRow
        
        ''' <summary>
        ''' Backing store for the exchange rate's own columns, which are kept apart from the two
        ''' subsidiary joins below.
        ''' </summary>
        Private basicField As ConsolidatedExchangeRateSearchRowBasic
        
        ''' <summary>
        ''' Paired with toSubsidiaryJoinField below, which has the same SubsidiarySearchRowBasic
        ''' type. Only the element name tells the two apart, so swapping the property names would
        ''' silently swap the meaning of the data.
        ''' </summary>
        Private fromSubsidiaryJoinField As SubsidiarySearchRowBasic
        
        ''' <summary>
        ''' Holds the joined accounting period columns. AccountingPeriodSearchRowBasic appears
        ''' nowhere else in this file.
        ''' </summary>
        Private periodJoinField As AccountingPeriodSearchRowBasic
        
        ''' <summary>
        ''' Counterpart to fromSubsidiaryJoinField. Reading the wrong one of the two gives columns
        ''' from the other subsidiary without any type error.
        ''' </summary>
        Private toSubsidiaryJoinField As SubsidiarySearchRowBasic
        
        ''' <summary>
        ''' Holds the user columns in the EmployeeSearchRowBasic shape.
        ''' </summary>
        Private userJoinField As EmployeeSearchRowBasic
        
        '''<remarks/>
        Public Property basic() As ConsolidatedExchangeRateSearchRowBasic
            Get
                ' Returns the stored basic columns, or Nothing if none were returned.
                Return Me.basicField
            End Get
            Set
                ' Assigns without checking. Nothing causes the basic element to be omitted on
                ' output.
                Me.basicField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property fromSubsidiaryJoin() As SubsidiarySearchRowBasic
            Get
                ' The element name fromSubsidiaryJoin comes from this property name, and that name
                ' is what keeps it distinct from toSubsidiaryJoin.
                Return Me.fromSubsidiaryJoinField
            End Get
            Set
                ' Replaces the from-side subsidiary columns and leaves the to side untouched.
                Me.fromSubsidiaryJoinField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property periodJoin() As AccountingPeriodSearchRowBasic
            Get
                ' Nothing when the search did not ask for period columns.
                Return Me.periodJoinField
            End Get
            Set
                ' Stores the period join as given.
                Me.periodJoinField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property toSubsidiaryJoin() As SubsidiarySearchRowBasic
            Get
                ' Filled from the element named toSubsidiaryJoin. Its value is independent of
                ' fromSubsidiaryJoin even when both hold the same subsidiary.
                Return Me.toSubsidiaryJoinField
            End Get
            Set
                ' Replaces only the to-side subsidiary columns.
                Me.toSubsidiaryJoinField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property userJoin() As EmployeeSearchRowBasic
            Get
                ' Returns the user join or Nothing.
                Return Me.userJoinField
            End Get
            Set
                ' Assigning Nothing clears the user join.
                Me.userJoinField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     Serializable(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class CostCategorySearchRow
        Inherits SearchRow
        
        ''' <summary>
        ''' Backing store for the cost category's own columns.
        ''' </summary>
        Private basicField As CostCategorySearchRowBasic
        
        ''' <summary>
        ''' Holds account columns in the same AccountSearchRowBasic shape that the source and
        ''' destination account joins of the mapping rows use.
        ''' </summary>
        Private accountJoinField As AccountSearchRowBasic
        
        ''' <summary>
        ''' Same TransactionSearchRowBasic shape as BomSearchRow.transactionJoin.
        ''' </summary>
        Private transactionJoinField As TransactionSearchRowBasic
        
        '''<remarks/>
        Public Property basic() As CostCategorySearchRowBasic
            Get
                ' Nothing until the serializer reads a basic element or a caller assigns one.
                Return Me.basicField
            End Get
            Set
                ' Stores the value without checking it.
                Me.basicField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property accountJoin() As AccountSearchRowBasic
            Get
                ' Filled from an accountJoin element. It is Nothing when none was returned.
                Return Me.accountJoinField
            End Get
            Set
                ' Overwrites any earlier account join.
                Me.accountJoinField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property transactionJoin() As TransactionSearchRowBasic
            Get
                ' Returns the transaction columns or Nothing.
                Return Me.transactionJoinField
            End Get
            Set
                ' Assigning Nothing drops the transaction join from later output.
                Me.transactionJoinField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     Serializable(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class FairValuePriceSearchRow
        Inherits SearchRow
        
        ''' <summary>
        ''' Holds the fair value price's own columns.
        ''' </summary>
        Private basicField As FairValuePriceSearchRowBasic
        
        ''' <summary>
        ''' Holds item columns in the ItemSearchRowBasic shape, which ItemRevisionSearchRow and
        ''' InventoryNumberSearchRow also use for itemJoin.
        ''' </summary>
        Private itemJoinField As ItemSearchRowBasic
        
        ''' <summary>
        ''' Nothing until it is assigned. No default empty array is created.
        ''' </summary>
        Private customSearchJoinField() As CustomSearchRowBasic
        
        '''<remarks/>
        Public Property basic() As FairValuePriceSearchRowBasic
            Get
                ' Returns the stored reference as is.
                Return Me.basicField
            End Get
            Set
                ' Stores the value with no validation.
                Me.basicField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property itemJoin() As ItemSearchRowBasic
            Get
                ' Nothing when the response carried no item columns.
                Return Me.itemJoinField
            End Get
            Set
                ' Replaces the item join entirely.
                Me.itemJoinField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("customSearchJoin")>  _
        Public Property customSearchJoin() As CustomSearchRowBasic()
            Get
                ' Returns the same array that the field holds. It is Nothing if no custom joins
                ' were set.
                Return Me.customSearchJoinField
            End Get
            Set
                ' Because of the XmlElementAttribute, each array item is written as a separate
                ' customSearchJoin element directly under the row.
                Me.customSearchJoinField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     Serializable(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class ItemAccountMappingSearchRow
        Inherits SearchRow
        
        ''' <summary>
        ''' Backing store for the mapping's own columns. This class has the same join members as
        ''' GlobalAccountMappingSearchRow and differs only in the type of basic.
        ''' </summary>
        Private basicField As ItemAccountMappingSearchRowBasic
        
        ''' <summary>
        ''' Holds the joined classification columns. The property name classJoin, not the type name,
        ''' sets the element name.
        ''' </summary>
        Private classJoinField As ClassificationSearchRowBasic
        
        ''' <summary>
        ''' Holds the joined department columns.
        ''' </summary>
        Private departmentJoinField As DepartmentSearchRowBasic
        
        ''' <summary>
        ''' Has the same AccountSearchRowBasic type as sourceAccountJoinField. Only the element name
        ''' separates destination from source, so the two property names must not be swapped.
        ''' </summary>
        Private destinationAccountJoinField As AccountSearchRowBasic
        
        ''' <summary>
        ''' Holds the joined location columns.
        ''' </summary>
        Private locationJoinField As LocationSearchRowBasic
        
        ''' <summary>
        ''' Source-side counterpart to destinationAccountJoinField. Reading the wrong one of the two
        ''' raises no error.
        ''' </summary>
        Private sourceAccountJoinField As AccountSearchRowBasic
        
        ''' <summary>
        ''' Holds the joined subsidiary columns.
        ''' </summary>
        Private subsidiaryJoinField As SubsidiarySearchRowBasic
        
        ''' <summary>
        ''' Unallocated by default, so callers must check it for Nothing.
        ''' </summary>
        Private customSearchJoinField() As CustomSearchRowBasic
        
        '''<remarks/>
        Public Property basic() As ItemAccountMappingSearchRowBasic
            Get
                ' Returns the mapping's basic columns or Nothing.
                Return Me.basicField
            End Get
            Set
                ' Stores the value directly.
                Me.basicField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property classJoin() As ClassificationSearchRowBasic
            Get
                ' Nothing unless classJoin columns were returned.
                Return Me.classJoinField
            End Get
            Set
                ' Overwrites any earlier classification join.
                Me.classJoinField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property departmentJoin() As DepartmentSearchRowBasic
            Get
                ' Returns the department columns or Nothing.
                Return Me.departmentJoinField
            End Get
            Set
                ' Assigning Nothing omits the departmentJoin element on output.
                Me.departmentJoinField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property destinationAccountJoin() As AccountSearchRowBasic
            Get
                ' Filled only from a destinationAccountJoin element.
                Return Me.destinationAccountJoinField
            End Get
            Set
                ' Replaces the destination side alone and leaves sourceAccountJoin unchanged.
                Me.destinationAccountJoinField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property locationJoin() As LocationSearchRowBasic
            Get
                ' Returns the location columns or Nothing.
                Return Me.locationJoinField
            End Get
            Set
                ' Stores the location join as given.
                Me.locationJoinField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property sourceAccountJoin() As AccountSearchRowBasic
            Get
                ' Filled only from a sourceAccountJoin element.
                Return Me.sourceAccountJoinField
            End Get
            Set
                ' Replaces the source side alone.
                Me.sourceAccountJoinField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property subsidiaryJoin() As SubsidiarySearchRowBasic
            Get
                ' Returns the subsidiary columns or Nothing.
                Return Me.subsidiaryJoinField
            End Get
            Set
                ' Assigning Nothing clears the subsidiary join.
                Me.subsidiaryJoinField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("customSearchJoin")>  _
        Public Property customSearchJoin() As CustomSearchRowBasic()
            Get
                ' Returns the field's array itself, so edits to its items affect this row.
                Return Me.customSearchJoinField
            End Get
            Set
                ' Each assigned item serializes as one flat customSearchJoin element. For example,
                ' three items produce three sibling elements.
                Me.customSearchJoinField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     Serializable(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class GlobalAccountMappingSearchRow
        Inherits SearchRow
        
        ''' <summary>
        ''' Backing store for the global mapping's own columns. Apart from this type, the member
        ''' list matches ItemAccountMappingSearchRow one for one.
        ''' </summary>
        Private basicField As GlobalAccountMappingSearchRowBasic
        
        ''' <summary>
        ''' Holds the joined classification columns.
        ''' </summary>
        Private classJoinField As ClassificationSearchRowBasic
        
        ''' <summary>
        ''' Holds the joined department columns.
        ''' </summary>
        Private departmentJoinField As DepartmentSearchRowBasic
        
        ''' <summary>
        ''' Shares the AccountSearchRowBasic type with sourceAccountJoinField. The element name
        ''' alone distinguishes them.
        ''' </summary>
        Private destinationAccountJoinField As AccountSearchRowBasic
        
        ''' <summary>
        ''' Holds the joined location columns.
        ''' </summary>
        Private locationJoinField As LocationSearchRowBasic
        
        ''' <summary>
        ''' Source-side account join, kept apart from the destination side only by name.
        ''' </summary>
        Private sourceAccountJoinField As AccountSearchRowBasic
        
        ''' <summary>
        ''' Holds the joined subsidiary columns.
        ''' </summary>
        Private subsidiaryJoinField As SubsidiarySearchRowBasic
        
        ''' <summary>
        ''' Nothing until it is assigned.
        ''' </summary>
        Private customSearchJoinField() As CustomSearchRowBasic
        
        '''<remarks/>
        Public Property basic() As GlobalAccountMappingSearchRowBasic
            Get
                ' Returns the stored basic columns or Nothing.
                Return Me.basicField
            End Get
            Set
                ' Stores the value without checking it.
                Me.basicField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property classJoin() As ClassificationSearchRowBasic
            Get
                ' Nothing unless classification columns came back.
                Return Me.classJoinField
            End Get
            Set
                ' Replaces the classification join.
                Me.classJoinField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property departmentJoin() As DepartmentSearchRowBasic
            Get
                ' Returns the department columns or Nothing.
                Return Me.departmentJoinField
            End Get
            Set
                ' Stores the department join as given.
                Me.departmentJoinField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property destinationAccountJoin() As AccountSearchRowBasic
            Get
                ' Filled from the destinationAccountJoin element only.
                Return Me.destinationAccountJoinField
            End Get
            Set
                ' Changes the destination side without touching the source side.
                Me.destinationAccountJoinField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property locationJoin() As LocationSearchRowBasic
            Get
                ' Returns the location columns or Nothing.
                Return Me.locationJoinField
            End Get
            Set
                ' Stores the location join as given.
                Me.locationJoinField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property sourceAccountJoin() As AccountSearchRowBasic
            Get
                ' Filled from the sourceAccountJoin element only.
                Return Me.sourceAccountJoinField
            End Get
            Set
                ' Changes the source side without touching the destination side.
                Me.sourceAccountJoinField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property subsidiaryJoin() As SubsidiarySearchRowBasic
            Get
                ' Returns the subsidiary columns or Nothing.
                Return Me.subsidiaryJoinField
            End Get
            Set
                ' Assigning Nothing omits the subsidiaryJoin element on output.
                Me.subsidiaryJoinField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("customSearchJoin")>  _
        Public Property customSearchJoin() As CustomSearchRowBasic()
            Get
                ' Returns the same array instance that the field holds.
                Return Me.customSearchJoinField
            End Get
            Set
                ' Replaces the whole set of flat customSearchJoin elements at once.
                Me.customSearchJoinField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     Serializable(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class BillingScheduleSearchRow
        Inherits SearchRow
        
        ''' <summary>
        ''' The only member of this class. It has no joins, so a billing schedule row can carry only
        ''' its own columns beyond whatever SearchRow holds.
        ''' </summary>
        Private basicField As BillingScheduleSearchRowBasic
        
        '''<remarks/>
        Public Property basic() As BillingScheduleSearchRowBasic
            Get
                ' Returns Nothing when no basic element was read.
                Return Me.basicField
            End Get
            Set
                ' Stores the value without validation.
                Me.basicField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     Serializable(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class ItemRevisionSearchRow
        Inherits SearchRow
        
        ''' <summary>
        ''' Holds the item revision's own columns.
        ''' </summary>
        Private basicField As ItemRevisionSearchRowBasic
        
        ''' <summary>
        ''' Uses ItemSearchRowBasic, matching the itemJoin of FairValuePriceSearchRow and
        ''' InventoryNumberSearchRow.
        ''' </summary>
        Private itemJoinField As ItemSearchRowBasic
        
        ''' <summary>
        ''' Holds user columns in the shared employee shape.
        ''' </summary>
        Private userJoinField As EmployeeSearchRowBasic
        
        '''<remarks/>
        Public Property basic() As ItemRevisionSearchRowBasic
            Get
                ' Returns the basic columns or Nothing.
                Return Me.basicField
            End Get
            Set
                ' Overwrites any earlier value.
                Me.basicField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property itemJoin() As ItemSearchRowBasic
            Get
                ' Nothing when no item columns were returned.
                Return Me.itemJoinField
            End Get
            Set
                ' Replaces the item join.
                Me.itemJoinField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property userJoin() As EmployeeSearchRowBasic
            Get
                ' Returns the user join or Nothing.
                Return Me.userJoinField
            End Get
            Set
                ' Assigning Nothing clears the user join.
                Me.userJoinField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     Serializable(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class CurrencyRateSearchRow
        Inherits SearchRow
        
        ''' <summary>
        ''' Holds the currency rate's own columns. Unlike ConsolidatedExchangeRateSearchRow, this
        ''' class offers no subsidiary or period joins.
        ''' </summary>
        Private basicField As CurrencyRateSearchRowBasic
        
        ''' <summary>
        ''' The only join available on this row.
        ''' </summary>
        Private userJoinField As EmployeeSearchRowBasic
        
        '''<remarks/>
        Public Property basic() As CurrencyRateSearchRowBasic
            Get
                ' Returns the basic columns or Nothing.
                Return Me.basicField
            End Get
            Set
                ' Stores the value directly.
                Me.basicField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property userJoin() As EmployeeSearchRowBasic
            Get
                ' Returns the user join or Nothing.
                Return Me.userJoinField
            End Get
            Set
                ' Assigning Nothing removes the userJoin element from output.
                Me.userJoinField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     Serializable(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class CustomerMessageSearchRow
        Inherits SearchRow
        
        ''' <summary>
        ''' Holds the customer message's own columns.
        ''' </summary>
        Private basicField As CustomerMessageSearchRowBasic
        
        ''' <summary>
        ''' Holds user columns in the EmployeeSearchRowBasic shape.
        ''' </summary>
        Private userJoinField As EmployeeSearchRowBasic
        
        '''<remarks/>
        Public Property basic() As CustomerMessageSearchRowBasic
            Get
                ' Nothing until it is set.
                Return Me.basicField
            End Get
            Set
                ' Stores the value without checks.
                Me.basicField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property userJoin() As EmployeeSearchRowBasic
            Get
                ' Returns the user columns or Nothing.
                Return Me.userJoinField
            End Get
            Set
                ' Replaces the user join.
                Me.userJoinField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     Serializable(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class OtherNameCategorySearchRow
        Inherits SearchRow
        
        ''' <summary>
        ''' Holds the category's own columns.
        ''' </summary>
        Private basicField As OtherNameCategorySearchRowBasic
        
        ''' <summary>
        ''' The single join on this row.
        ''' </summary>
        Private userJoinField As EmployeeSearchRowBasic
        
        '''<remarks/>
        Public Property basic() As OtherNameCategorySearchRowBasic
            Get
                ' Returns the stored reference or Nothing.
                Return Me.basicField
            End Get
            Set
                ' Assigns without validation.
                Me.basicField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property userJoin() As EmployeeSearchRowBasic
            Get
                ' Nothing when no user columns were returned.
                Return Me.userJoinField
            End Get
            Set
                ' Assigning Nothing clears it.
                Me.userJoinField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     Serializable(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class NexusSearchRow
        Inherits SearchRow
        
        ''' <summary>
        ''' Holds the nexus record's own columns.
        ''' </summary>
        Private basicField As NexusSearchRowBasic
        
        ''' <summary>
        ''' The single join on this row, in the employee shape.
        ''' </summary>
        Private userJoinField As EmployeeSearchRowBasic
        
        '''<remarks/>
        Public Property basic() As NexusSearchRowBasic
            Get
                ' Returns the basic columns or Nothing.
                Return Me.basicField
            End Get
            Set
                ' Stores the value as given.
                Me.basicField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property userJoin() As EmployeeSearchRowBasic
            Get
                ' Returns the user join or Nothing.
                Return Me.userJoinField
            End Get
            Set
                ' Overwrites any earlier user join.
                Me.userJoinField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     Serializable(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class RevRecTemplateSearchRow
        Inherits SearchRow
        
        ''' <summary>
        ''' Holds the template's own columns.
        ''' </summary>
        Private basicField As RevRecTemplateSearchRowBasic
        
        ''' <summary>
        ''' The single join on this row.
        ''' </summary>
        Private userJoinField As EmployeeSearchRowBasic
        
        '''<remarks/>
        Public Property basic() As RevRecTemplateSearchRowBasic
            Get
                ' Nothing until it is set by the serializer or a caller.
                Return Me.basicField
            End Get
            Set
                ' Stores the value without checking it.
                Me.basicField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property userJoin() As EmployeeSearchRowBasic
            Get
                ' Returns the user columns or Nothing.
                Return Me.userJoinField
            End Get
            Set
                ' Assigning Nothing omits the element on output.
                Me.userJoinField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     Serializable(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class InventoryNumberSearchRow
        Inherits SearchRow
        
        ''' <summary>
        ''' Holds the inventory number's own columns. This class and SalesTaxItemSearchRow are the
        ''' only classes here with two single joins plus a customSearchJoin array.
        ''' </summary>
        Private basicField As InventoryNumberSearchRowBasic
        
        ''' <summary>
        ''' Holds item columns in the ItemSearchRowBasic shape.
        ''' </summary>
        Private itemJoinField As ItemSearchRowBasic
        
        ''' <summary>
        ''' Holds user columns in the employee shape.
        ''' </summary>
        Private userJoinField As EmployeeSearchRowBasic
        
        ''' <summary>
        ''' Nothing until it is assigned, so check before looping.
        ''' </summary>
        Private customSearchJoinField() As CustomSearchRowBasic
        
        '''<remarks/>
        Public Property basic() As InventoryNumberSearchRowBasic
            Get
                ' Returns the basic columns or Nothing.
                Return Me.basicField
            End Get
            Set
                ' Stores the value directly.
                Me.basicField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property itemJoin() As ItemSearchRowBasic
            Get
                ' Nothing when no item columns came back.
                Return Me.itemJoinField
            End Get
            Set
                ' Replaces the item join.
                Me.itemJoinField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property userJoin() As EmployeeSearchRowBasic
            Get
                ' Returns the user join or Nothing.
                Return Me.userJoinField
            End Get
            Set
                ' Assigning Nothing clears the user join.
                Me.userJoinField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("customSearchJoin")>  _
        Public Property customSearchJoin() As CustomSearchRowBasic()
            Get
                ' Returns the same array instance that the field holds.
                Return Me.customSearchJoinField
            End Get
            Set
                ' Each item becomes one flat customSearchJoin element. Nothing writes none.
                Me.customSearchJoinField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     Serializable(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class PricingGroupSearchRow
        Inherits SearchRow
        
        ''' <summary>
        ''' Holds the pricing group's own columns.
        ''' </summary>
        Private basicField As PricingGroupSearchRowBasic
        
        ''' <summary>
        ''' The single join on this row.
        ''' </summary>
        Private userJoinField As EmployeeSearchRowBasic
        
        '''<remarks/>
        Public Property basic() As PricingGroupSearchRowBasic
            Get
                ' Returns the stored reference or Nothing.
                Return Me.basicField
            End Get
            Set
                ' Stores the value without checks.
                Me.basicField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property userJoin() As EmployeeSearchRowBasic
            Get
                ' Nothing unless user columns were returned.
                Return Me.userJoinField
            End Get
            Set
                ' Replaces the user join.
                Me.userJoinField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     Serializable(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class UnitsTypeSearchRow
        Inherits SearchRow
        
        ''' <summary>
        ''' Holds the units type's own columns.
        ''' </summary>
        Private basicField As UnitsTypeSearchRowBasic
        
        ''' <summary>
        ''' The single join, in the employee shape.
        ''' </summary>
        Private userJoinField As EmployeeSearchRowBasic
        
        '''<remarks/>
        Public Property basic() As UnitsTypeSearchRowBasic
            Get
                ' Returns basic or Nothing.
                Return Me.basicField
            End Get
            Set
                ' Stores the value directly.
                Me.basicField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property userJoin() As EmployeeSearchRowBasic
            Get
                ' Returns the user join or Nothing.
                Return Me.userJoinField
            End Get
            Set
                ' Assigning Nothing omits the element on output.
                Me.userJoinField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     Serializable(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class WinLossReasonSearchRow
        Inherits SearchRow
        
        ''' <summary>
        ''' Holds the reason record's own columns.
        ''' </summary>
        Private basicField As WinLossReasonSearchRowBasic
        
        ''' <summary>
        ''' The single join on this row.
        ''' </summary>
        Private userJoinField As EmployeeSearchRowBasic
        
        '''<remarks/>
        Public Property basic() As WinLossReasonSearchRowBasic
            Get
                ' Nothing until it is set.
                Return Me.basicField
            End Get
            Set
                ' Stores the value as given.
                Me.basicField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property userJoin() As EmployeeSearchRowBasic
            Get
                ' Returns the user columns or Nothing.
                Return Me.userJoinField
            End Get
            Set
                ' Replaces the user join.
                Me.userJoinField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     Serializable(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class VendorCategorySearchRow
        Inherits SearchRow
        
        ''' <summary>
        ''' Holds the vendor category's own columns.
        ''' </summary>
        Private basicField As VendorCategorySearchRowBasic
        
        ''' <summary>
        ''' The single join on this row.
        ''' </summary>
        Private userJoinField As EmployeeSearchRowBasic
        
        '''<remarks/>
        Public Property basic() As VendorCategorySearchRowBasic
            Get
                ' Returns basic or Nothing.
                Return Me.basicField
            End Get
            Set
                ' Stores the value without validation.
                Me.basicField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property userJoin() As EmployeeSearchRowBasic
            Get
                ' Returns the user join or Nothing.
                Return Me.userJoinField
            End Get
            Set
                ' Assigning Nothing clears it.
                Me.userJoinField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     Serializable(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class TermSearchRow
        Inherits SearchRow
        
        ''' <summary>
        ''' Holds the term record's own columns.
        ''' </summary>
        Private basicField As TermSearchRowBasic
        
        ''' <summary>
        ''' The single join, in the employee shape.
        ''' </summary>
        Private userJoinField As EmployeeSearchRowBasic
        
        '''<remarks/>
        Public Property basic() As TermSearchRowBasic
            Get
                ' Returns the stored reference or Nothing.
                Return Me.basicField
            End Get
            Set
                ' Overwrites any earlier value.
                Me.basicField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property userJoin() As EmployeeSearchRowBasic
            Get
                ' Nothing unless user columns came back.
                Return Me.userJoinField
            End Get
            Set
                ' Replaces the user join.
                Me.userJoinField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     Serializable(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class SalesRoleSearchRow
        Inherits SearchRow
        
        ''' <summary>
        ''' Holds the sales role's own columns.
        ''' </summary>
        Private basicField As SalesRoleSearchRowBasic
        
        ''' <summary>
        ''' The single join on this row.
        ''' </summary>
        Private userJoinField As EmployeeSearchRowBasic
        
        '''<remarks/>
        Public Property basic() As SalesRoleSearchRowBasic
            Get
                ' Returns basic or Nothing.
                Return Me.basicField
            End Get
            Set
                ' Stores the value directly.
                Me.basicField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property userJoin() As EmployeeSearchRowBasic
            Get
                ' Returns the user join or Nothing.
                Return Me.userJoinField
            End Get
            Set
                ' Assigning Nothing omits the element on output.
                Me.userJoinField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     Serializable(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class PriceLevelSearchRow
        Inherits SearchRow
        
        ''' <summary>
        ''' Holds the price level's own columns.
        ''' </summary>
        Private basicField As PriceLevelSearchRowBasic
        
        ''' <summary>
        ''' The single join on this row.
        ''' </summary>
        Private userJoinField As EmployeeSearchRowBasic
        
        '''<remarks/>
        Public Property basic() As PriceLevelSearchRowBasic
            Get
                ' Nothing until it is set.
                Return Me.basicField
            End Get
            Set
                ' Stores the value without checks.
                Me.basicField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property userJoin() As EmployeeSearchRowBasic
            Get
                ' Returns the user columns or Nothing.
                Return Me.userJoinField
            End Get
            Set
                ' Replaces the user join.
                Me.userJoinField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     Serializable(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class PaymentMethodSearchRow
        Inherits SearchRow
        
        ''' <summary>
        ''' Holds the payment method's own columns.
        ''' </summary>
        Private basicField As PaymentMethodSearchRowBasic
        
        ''' <summary>
        ''' The single join, in the employee shape.
        ''' </summary>
        Private userJoinField As EmployeeSearchRowBasic
        
        '''<remarks/>
        Public Property basic() As PaymentMethodSearchRowBasic
            Get
                ' Returns basic or Nothing.
                Return Me.basicField
            End Get
            Set
                ' Stores the value as given.
                Me.basicField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property userJoin() As EmployeeSearchRowBasic
            Get
                ' Returns the user join or Nothing.
                Return Me.userJoinField
            End Get
            Set
                ' Assigning Nothing clears it.
                Me.userJoinField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     Serializable(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class PartnerCategorySearchRow
        Inherits SearchRow
        
        ''' <summary>
        ''' Holds the partner category's own columns.
        ''' </summary>
        Private basicField As PartnerCategorySearchRowBasic
        
        ''' <summary>
        ''' The single join on this row.
        ''' </summary>
        Private userJoinField As EmployeeSearchRowBasic
        
        '''<remarks/>
        Public Property basic() As PartnerCategorySearchRowBasic
            Get
                ' Returns the stored reference or Nothing.
                Return Me.basicField
            End Get
            Set
                ' Overwrites any earlier value.
                Me.basicField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property userJoin() As EmployeeSearchRowBasic
            Get
                ' Nothing unless user columns came back.
                Return Me.userJoinField
            End Get
            Set
                ' Replaces the user join.
                Me.userJoinField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     Serializable(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class NoteTypeSearchRow
        Inherits SearchRow
        
        ''' <summary>
        ''' Holds the note type's own columns.
        ''' </summary>
        Private basicField As NoteTypeSearchRowBasic
        
        ''' <summary>
        ''' The single join on this row.
        ''' </summary>
        Private userJoinField As EmployeeSearchRowBasic
        
        '''<remarks/>
        Public Property basic() As NoteTypeSearchRowBasic
            Get
                ' Returns basic or Nothing.
                Return Me.basicField
            End Get
            Set
                ' Stores the value without validation.
                Me.basicField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property userJoin() As EmployeeSearchRowBasic
            Get
                ' Returns the user join or Nothing.
                Return Me.userJoinField
            End Get
            Set
                ' Assigning Nothing omits the element on output.
                Me.userJoinField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     Serializable(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class ExpenseCategorySearchRow
        Inherits SearchRow
        
        ''' <summary>
        ''' Holds the expense category's own columns. Among the classes whose only single join is
        ''' userJoin, this is the one that also carries customSearchJoin.
        ''' </summary>
        Private basicField As ExpenseCategorySearchRowBasic
        
        ''' <summary>
        ''' Holds user columns in the employee shape.
        ''' </summary>
        Private userJoinField As EmployeeSearchRowBasic
        
        ''' <summary>
        ''' Unallocated by default, so check it for Nothing before use.
        ''' </summary>
        Private customSearchJoinField() As CustomSearchRowBasic
        
        '''<remarks/>
        Public Property basic() As ExpenseCategorySearchRowBasic
            Get
                ' Returns basic or Nothing.
                Return Me.basicField
            End Get
            Set
                ' Stores the value directly.
                Me.basicField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property userJoin() As EmployeeSearchRowBasic
            Get
                ' Returns the user join or Nothing.
                Return Me.userJoinField
            End Get
            Set
                ' Replaces the user join.
                Me.userJoinField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("customSearchJoin")>  _
        Public Property customSearchJoin() As CustomSearchRowBasic()
            Get
                ' Returns the field's array itself, so edits to its items show up in this row.
                Return Me.customSearchJoinField
            End Get
            Set
                ' Each assigned item is written as its own customSearchJoin element with no
                ' wrapper. An empty or Nothing array writes no elements.
                Me.customSearchJoinField = value
            End Set
        End Property
    End Class
    
End Namespace
