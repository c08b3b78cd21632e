' Defines the XML shapes for search result rows over several list-style record types, one class
' per record type, each inheriting SearchRowBasic. Every class holds only private arrays of search
' column objects, exposed through plain get/set properties with no logic, validation or shared
' state of its own. When a response is read, the XmlSerializer fills a class by setting these
' properties, and callers then read the arrays. When a row is written, the same properties are
' read to produce elements. Each array maps to repeated child elements, so one column can carry
' several values or none.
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
    ''' The same attribute block precedes every class here. It makes the class serializable for
    ''' runtime formatters and has the debugger step over its one-line accessors. It opens the file
    ''' in code view rather than a designer. It also qualifies the XML type name with the common
    ''' platform namespace, which must match the namespace the service uses for this row type for
    ''' xsi:type lookup to find the class.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Public Class WinLossReasonSearchRowBasic
        Inherits SearchRowBasic
        
        ''' <summary>
        ''' Backing array for the externalId column. Like every field here it starts as Nothing
        ''' until the serializer or a caller assigns it, so reading code must allow for Nothing as
        ''' well as for an empty or multi-item array.
        ''' </summary>
        Private externalIdField() As SearchColumnSelectField
        
        ''' <summary>
        ''' Uses the same select column type as externalId, so both identifiers are handled as
        ''' select columns rather than plain strings. A caller filling a row by hand must build
        ''' SearchColumnSelectField items for either one.
        ''' </summary>
        Private internalIdField() As SearchColumnSelectField
        
        ''' <summary>
        ''' A boolean column held as an array. Nothing here limits it to one item, so a row can
        ''' carry several isInactive entries, and consumers that expect a single flag should decide
        ''' how to treat extras.
        ''' </summary>
        Private isInactiveField() As SearchColumnBooleanField
        
        ''' <summary>
        ''' The only string-typed column in this row. The serializer writes it after isInactive
        ''' because members are emitted in declaration order, following any members SearchRowBasic
        ''' contributes.
        ''' </summary>
        Private nameField() As SearchColumnStringField
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("externalId")>  _
        Public Property externalId() As SearchColumnSelectField()
            Get
                ' Returns the live array rather than a copy, so changing an item through this
                ' getter changes what the row will serialize.
                Return Me.externalIdField
            End Get
            Set
                ' Stores the caller's array reference as is, with no copy or null check. Assigning
                ' Nothing, or an empty array, means the serializer writes no externalId element at
                ' all.
                Me.externalIdField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("internalId")>  _
        Public Property internalId() As SearchColumnSelectField()
            Get
                ' Because the element attribute is applied directly to an array, the items are
                ' written as sibling internalId elements with no wrapper. For example, an array of
                ' two items produces two consecutive internalId elements under the row, and
                ' reading them back yields an array of length two.
                Return Me.internalIdField
            End Get
            Set
                ' Replacing the array drops any earlier internalId values entirely. Nothing merges
                ' the old and new items.
                Me.internalIdField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("isInactive")>  _
        Public Property isInactive() As SearchColumnBooleanField()
            Get
                ' May return Nothing when the row had no isInactive element, so test for Nothing
                ' before reading a length or indexing.
                Return Me.isInactiveField
            End Get
            Set
                ' No check ties this column to the others. A row can be serialized with isInactive
                ' set while name and the identifiers are left Nothing.
                Me.isInactiveField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("name")>  _
        Public Property name() As SearchColumnStringField()
            Get
                ' The element name "name" is fixed by the attribute, so renaming this property in
                ' code would not change the XML, but changing the attribute string would break
                ' matching with the service.
                Return Me.nameField
            End Get
            Set
                ' Stores the reference directly. Two rows given the same array share it, and
                ' editing one row's items edits the other's.
                Me.nameField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Public Class VendorCategorySearchRowBasic
        Inherits SearchRowBasic
        
        ''' <summary>
        ''' VendorCategorySearchRowBasic follows the same pattern as the previous class and adds one
        ''' extra boolean column, isTaxAgency. Its backing fields are declared in the same
        ''' alphabetical order as the elements the serializer writes.
        ''' </summary>
        Private externalIdField() As SearchColumnSelectField
        
        ''' <summary>
        ''' Kept separate from externalIdField. The class does not require either identifier to be
        ''' present, so both may be Nothing on a row.
        ''' </summary>
        Private internalIdField() As SearchColumnSelectField
        
        ''' <summary>
        ''' Same boolean column type as isTaxAgencyField. The two flags are independent arrays of
        ''' possibly different lengths.
        ''' </summary>
        Private isInactiveField() As SearchColumnBooleanField
        
        ''' <summary>
        ''' Backing array for the isTaxAgency column. It sits between isInactive and name in
        ''' declaration order, and the serializer preserves that order in its output.
        ''' </summary>
        Private isTaxAgencyField() As SearchColumnBooleanField
        
        ''' <summary>
        ''' The string column comes last here. Moving this field or its property above the booleans
        ''' would change element order in serialized output.
        ''' </summary>
        Private nameField() As SearchColumnStringField
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("externalId")>  _
        Public Property externalId() As SearchColumnSelectField()
            Get
                ' Hands back the stored array unchanged, whether it is Nothing, empty or
                ' populated.
                Return Me.externalIdField
            End Get
            Set
                ' A plain assignment with no validation. Items that are Nothing inside the array
                ' are passed through as they are.
                Me.externalIdField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("internalId")>  _
        Public Property internalId() As SearchColumnSelectField()
            Get
                ' Returns the stored internalId array itself. Callers sorting or editing it in
                ' place affect this row.
                Return Me.internalIdField
            End Get
            Set
                ' Overwrites the whole internalId array in one step. There is no per-item add
                ' method, so appending means building a new, longer array.
                Me.internalIdField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("isInactive")>  _
        Public Property isInactive() As SearchColumnBooleanField()
            Get
                ' Same behavior as in the other classes: the array is returned without copying.
                Return Me.isInactiveField
            End Get
            Set
                ' Stores the value exactly as given. With Option Strict Off, a late-bound
                ' assignment of an incompatible type fails only at run time, not at compile time.
                Me.isInactiveField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("isTaxAgency")>  _
        Public Property isTaxAgency() As SearchColumnBooleanField()
            Get
                ' Reads the isTaxAgency array. This class has no default, so an absent element
                ' leaves the property Nothing rather than False.
                Return Me.isTaxAgencyField
            End Get
            Set
                ' Assigning an array with several boolean columns makes the serializer write one
                ' isTaxAgency element per item, in array order.
                Me.isTaxAgencyField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("name")>  _
        Public Property name() As SearchColumnStringField()
            Get
                ' Returns the name column array. Consumers wanting a single display name typically
                ' read item 0, which requires the array to be non-Nothing and non-empty.
                Return Me.nameField
            End Get
            Set
                ' Setting this property does not affect the identifier columns. Each property owns
                ' its own backing field.
                Me.nameField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Public Class SalesRoleSearchRowBasic
        Inherits SearchRowBasic
        
        ''' <summary>
        ''' SalesRoleSearchRowBasic adds a description string column declared ahead of the
        ''' identifiers. Because of that, description is written first among this class's elements.
        ''' </summary>
        Private descriptionField() As SearchColumnStringField
        
        ''' <summary>
        ''' Identifier select column, the same in type and element name as in the other row classes
        ''' here.
        ''' </summary>
        Private externalIdField() As SearchColumnSelectField
        
        ''' <summary>
        ''' Holds internalId values. Nothing in this class links them to the matching externalId
        ''' items by position.
        ''' </summary>
        Private internalIdField() As SearchColumnSelectField
        
        ''' <summary>
        ''' The boolean array for the inactive flag, following the pattern used in every class in
        ''' this file.
        ''' </summary>
        Private isInactiveField() As SearchColumnBooleanField
        
        ''' <summary>
        ''' The second string column in this class, alongside description. The two arrays are
        ''' independent and may differ in length.
        ''' </summary>
        Private nameField() As SearchColumnStringField
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("description")>  _
        Public Property description() As SearchColumnStringField()
            Get
                ' Returns the description array as stored. Nothing is trimmed or otherwise
                ' normalized.
                Return Me.descriptionField
            End Get
            Set
                ' Storing Nothing omits every description element from the serialized row.
                Me.descriptionField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("externalId")>  _
        Public Property externalId() As SearchColumnSelectField()
            Get
                ' The getter for externalId behaves like the getters above: the live reference, no
                ' copy.
                Return Me.externalIdField
            End Get
            Set
                ' The setter for externalId behaves like the setters above.
                Me.externalIdField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("internalId")>  _
        Public Property internalId() As SearchColumnSelectField()
            Get
                ' Reads internalId. A Nothing result means the column was not filled, not that the
                ' value was empty.
                Return Me.internalIdField
            End Get
            Set
                ' Replaces the internalId array wholesale.
                Me.internalIdField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("isInactive")>  _
        Public Property isInactive() As SearchColumnBooleanField()
            Get
                ' Returns the inactive-flag array for this row.
                Return Me.isInactiveField
            End Get
            Set
                ' Stores the array without checking its length.
                Me.isInactiveField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("name")>  _
        Public Property name() As SearchColumnStringField()
            Get
                ' Returns the name array.
                Return Me.nameField
            End Get
            Set
                ' Stores the name array by reference.
                Me.nameField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Public Class PriceLevelSearchRowBasic
        Inherits SearchRowBasic
        
        ''' <summary>
        ''' PriceLevelSearchRowBasic is the only class here with a double-typed column, discountPct.
        ''' Numeric values therefore reach callers already typed rather than as text.
        ''' </summary>
        Private discountPctField() As SearchColumnDoubleField
        
        ''' <summary>
        ''' Select column for the external identifier.
        ''' </summary>
        Private externalIdField() As SearchColumnSelectField
        
        ''' <summary>
        ''' Select column for the internal identifier, declared after externalId as in the other
        ''' classes.
        ''' </summary>
        Private internalIdField() As SearchColumnSelectField
        
        ''' <summary>
        ''' The first of two boolean columns in this class. The other is isOnline.
        ''' </summary>
        Private isInactiveField() As SearchColumnBooleanField
        
        ''' <summary>
        ''' Backing array for isOnline. It is independent of isInactive, so the class allows both to
        ''' hold any combination.
        ''' </summary>
        Private isOnlineField() As SearchColumnBooleanField
        
        ''' <summary>
        ''' The string column, declared last in this class.
        ''' </summary>
        Private nameField() As SearchColumnStringField
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("discountPct")>  _
        Public Property discountPct() As SearchColumnDoubleField()
            Get
                ' Returns the discountPct array. Each item is a SearchColumnDoubleField, so
                ' arithmetic uses the item's value and not the array.
                Return Me.discountPctField
            End Get
            Set
                ' Stores the discount column array. No range check is made here, so any value the
                ' caller supplies is serialized.
                Me.discountPctField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("externalId")>  _
        Public Property externalId() As SearchColumnSelectField()
            Get
                ' Same live-reference getter pattern.
                Return Me.externalIdField
            End Get
            Set
                ' Same reference-storing setter pattern.
                Me.externalIdField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("internalId")>  _
        Public Property internalId() As SearchColumnSelectField()
            Get
                ' Returns internalId as stored.
                Return Me.internalIdField
            End Get
            Set
                ' Replaces internalId as given.
                Me.internalIdField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("isInactive")>  _
        Public Property isInactive() As SearchColumnBooleanField()
            Get
                ' Returns the inactive-flag array.
                Return Me.isInactiveField
            End Get
            Set
                ' Stores the inactive-flag array.
                Me.isInactiveField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("isOnline")>  _
        Public Property isOnline() As SearchColumnBooleanField()
            Get
                ' Returns the isOnline array, or Nothing when it was never set.
                Return Me.isOnlineField
            End Get
            Set
                ' Writing several items here produces repeated isOnline elements, one per item.
                Me.isOnlineField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("name")>  _
        Public Property name() As SearchColumnStringField()
            Get
                ' Returns name.
                Return Me.nameField
            End Get
            Set
                ' Stores name.
                Me.nameField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Public Class PaymentMethodSearchRowBasic
        Inherits SearchRowBasic
        
        ''' <summary>
        ''' PaymentMethodSearchRowBasic has two select columns beyond the identifiers, account and
        ''' the pair of identifiers, plus three booleans: creditCard, isDebitCard and isInactive.
        ''' </summary>
        Private accountField() As SearchColumnSelectField
        
        ''' <summary>
        ''' Boolean column held separately from isDebitCard. The class does not stop both from being
        ''' true on one row.
        ''' </summary>
        Private creditCardField() As SearchColumnBooleanField
        
        ''' <summary>
        ''' External identifier select column.
        ''' </summary>
        Private externalIdField() As SearchColumnSelectField
        
        ''' <summary>
        ''' Internal identifier select column.
        ''' </summary>
        Private internalIdField() As SearchColumnSelectField
        
        ''' <summary>
        ''' Declared between internalId and isInactive, so the serializer writes it in that
        ''' position.
        ''' </summary>
        Private isDebitCardField() As SearchColumnBooleanField
        
        ''' <summary>
        ''' The inactive flag, independent of the two card flags.
        ''' </summary>
        Private isInactiveField() As SearchColumnBooleanField
        
        ''' <summary>
        ''' The only string column in this class.
        ''' </summary>
        Private nameField() As SearchColumnStringField
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("account")>  _
        Public Property account() As SearchColumnSelectField()
            Get
                ' Returns the account select array. Nothing here resolves the selected reference.
                Return Me.accountField
            End Get
            Set
                ' Stores the account array by reference.
                Me.accountField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("creditCard")>  _
        Public Property creditCard() As SearchColumnBooleanField()
            Get
                ' Returns the creditCard array.
                Return Me.creditCardField
            End Get
            Set
                ' Stores the creditCard array.
                Me.creditCardField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("externalId")>  _
        Public Property externalId() As SearchColumnSelectField()
            Get
                ' Returns externalId.
                Return Me.externalIdField
            End Get
            Set
                ' Stores externalId.
                Me.externalIdField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("internalId")>  _
        Public Property internalId() As SearchColumnSelectField()
            Get
                ' Returns internalId.
                Return Me.internalIdField
            End Get
            Set
                ' Stores internalId.
                Me.internalIdField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("isDebitCard")>  _
        Public Property isDebitCard() As SearchColumnBooleanField()
            Get
                ' Returns isDebitCard, or Nothing when it is absent.
                Return Me.isDebitCardField
            End Get
            Set
                ' Stores isDebitCard without cross-checking creditCard.
                Me.isDebitCardField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("isInactive")>  _
        Public Property isInactive() As SearchColumnBooleanField()
            Get
                ' Returns isInactive.
                Return Me.isInactiveField
            End Get
            Set
                ' Stores isInactive.
                Me.isInactiveField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("name")>  _
        Public Property name() As SearchColumnStringField()
            Get
                ' Returns name.
                Return Me.nameField
            End Get
            Set
                ' Stores name.
                Me.nameField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Public Class PartnerCategorySearchRowBasic
        Inherits SearchRowBasic
        
        ''' <summary>
        ''' PartnerCategorySearchRowBasic adds a parent select column declared after name. That
        ''' makes parent the last element this class writes.
        ''' </summary>
        Private externalIdField() As SearchColumnSelectField
        
        ''' <summary>
        ''' Internal identifier column.
        ''' </summary>
        Private internalIdField() As SearchColumnSelectField
        
        ''' <summary>
        ''' Inactive flag column.
        ''' </summary>
        Private isInactiveField() As SearchColumnBooleanField
        
        ''' <summary>
        ''' Name column. It precedes parent in both declaration and output order.
        ''' </summary>
        Private nameField() As SearchColumnStringField
        
        ''' <summary>
        ''' Backing array for parent. The class does not check that it refers to a different row, or
        ''' to any row at all.
        ''' </summary>
        Private parentField() As SearchColumnSelectField
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("externalId")>  _
        Public Property externalId() As SearchColumnSelectField()
            Get
                ' Returns externalId.
                Return Me.externalIdField
            End Get
            Set
                ' Stores externalId.
                Me.externalIdField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("internalId")>  _
        Public Property internalId() As SearchColumnSelectField()
            Get
                ' Returns internalId.
                Return Me.internalIdField
            End Get
            Set
                ' Stores internalId.
                Me.internalIdField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("isInactive")>  _
        Public Property isInactive() As SearchColumnBooleanField()
            Get
                ' Returns isInactive.
                Return Me.isInactiveField
            End Get
            Set
                ' Stores isInactive.
                Me.isInactiveField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("name")>  _
        Public Property name() As SearchColumnStringField()
            Get
                ' Returns name.
                Return Me.nameField
            End Get
            Set
                ' Stores name.
                Me.nameField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("parent")>  _
        Public Property parent() As SearchColumnSelectField()
            Get
                ' Returns the parent array. Nothing means no parent element was present.
                Return Me.parentField
            End Get
            Set
                ' Stores the parent array. Setting Nothing removes the parent element from output.
                Me.parentField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Public Class NoteTypeSearchRowBasic
        Inherits SearchRowBasic
        
        ''' <summary>
        ''' NoteTypeSearchRowBasic matches SalesRoleSearchRowBasic column for column, with
        ''' description first, but is a distinct XML type. Instances of the two classes are not
        ''' interchangeable.
        ''' </summary>
        Private descriptionField() As SearchColumnStringField
        
        ''' <summary>
        ''' External identifier column.
        ''' </summary>
        Private externalIdField() As SearchColumnSelectField
        
        ''' <summary>
        ''' Internal identifier column.
        ''' </summary>
        Private internalIdField() As SearchColumnSelectField
        
        ''' <summary>
        ''' Inactive flag column.
        ''' </summary>
        Private isInactiveField() As SearchColumnBooleanField
        
        ''' <summary>
        ''' Name column.
        ''' </summary>
        Private nameField() As SearchColumnStringField
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("description")>  _
        Public Property description() As SearchColumnStringField()
            Get
                ' Returns description.
                Return Me.descriptionField
            End Get
            Set
                ' Stores description.
                Me.descriptionField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("externalId")>  _
        Public Property externalId() As SearchColumnSelectField()
            Get
                ' Returns externalId.
                Return Me.externalIdField
            End Get
            Set
                ' Stores externalId.
                Me.externalIdField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("internalId")>  _
        Public Property internalId() As SearchColumnSelectField()
            Get
                ' Returns internalId.
                Return Me.internalIdField
            End Get
            Set
                ' Stores internalId.
                Me.internalIdField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("isInactive")>  _
        Public Property isInactive() As SearchColumnBooleanField()
            Get
                ' Returns isInactive.
                Return Me.isInactiveField
            End Get
            Set
                ' Stores isInactive.
                Me.isInactiveField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("name")>  _
        Public Property name() As SearchColumnStringField()
            Get
                ' Returns name.
                Return Me.nameField
            End Get
            Set
                ' Stores name.
                Me.nameField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Public Class JobTypeSearchRowBasic
        Inherits SearchRowBasic
        
        ''' <summary>
        ''' JobTypeSearchRowBasic matches PartnerCategorySearchRowBasic column for column, including
        ''' parent, under its own XML type name.
        ''' </summary>
        Private externalIdField() As SearchColumnSelectField
        
        ''' <summary>
        ''' Internal identifier column.
        ''' </summary>
        Private internalIdField() As SearchColumnSelectField
        
        ''' <summary>
        ''' Inactive flag column.
        ''' </summary>
        Private isInactiveField() As SearchColumnBooleanField
        
        ''' <summary>
        ''' Name column.
        ''' </summary>
        Private nameField() As SearchColumnStringField
        
        ''' <summary>
        ''' Parent select column, written last.
        ''' </summary>
        Private parentField() As SearchColumnSelectField
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("externalId")>  _
        Public Property externalId() As SearchColumnSelectField()
            Get
                ' Returns externalId.
                Return Me.externalIdField
            End Get
            Set
                ' Stores externalId.
                Me.externalIdField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("internalId")>  _
        Public Property internalId() As SearchColumnSelectField()
            Get
                ' Returns internalId.
                Return Me.internalIdField
            End Get
            Set
                ' Stores internalId.
                Me.internalIdField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("isInactive")>  _
        Public Property isInactive() As SearchColumnBooleanField()
            Get
                ' Returns isInactive.
                Return Me.isInactiveField
            End Get
            Set
                ' Stores isInactive.
                Me.isInactiveField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("name")>  _
        Public Property name() As SearchColumnStringField()
            Get
                ' Returns name.
                Return Me.nameField
            End Get
            Set
                ' Stores name.
                Me.nameField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("parent")>  _
        Public Property parent() As SearchColumnSelectField()
            Get
                ' Returns parent.
                Return Me.parentField
            End Get
            Set
                ' Stores parent.
                Me.parentField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Public Class JobStatusSearchRowBasic
        Inherits SearchRowBasic
        
        ''' <summary>
        ''' JobStatusSearchRowBasic repeats the description, identifier, flag and name layout of
        ''' NoteTypeSearchRowBasic.
        ''' </summary>
        Private descriptionField() As SearchColumnStringField
        
        ''' <summary>
        ''' External identifier column.
        ''' </summary>
        Private externalIdField() As SearchColumnSelectField
        
        ''' <summary>
        ''' Internal identifier column.
        ''' </summary>
        Private internalIdField() As SearchColumnSelectField
        
        ''' <summary>
        ''' Inactive flag column.
        ''' </summary>
        Private isInactiveField() As SearchColumnBooleanField
        
        ''' <summary>
        ''' Name column.
        ''' </summary>
        Private nameField() As SearchColumnStringField
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("description")>  _
        Public Property description() As SearchColumnStringField()
            Get
                ' Returns description.
                Return Me.descriptionField
            End Get
            Set
                ' Stores description.
                Me.descriptionField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("externalId")>  _
        Public Property externalId() As SearchColumnSelectField()
            Get
                ' Returns externalId.
                Return Me.externalIdField
            End Get
            Set
                ' Stores externalId.
                Me.externalIdField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("internalId")>  _
        Public Property internalId() As SearchColumnSelectField()
            Get
                ' Returns internalId.
                Return Me.internalIdField
            End Get
            Set
                ' Stores internalId.
                Me.internalIdField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("isInactive")>  _
        Public Property isInactive() As SearchColumnBooleanField()
            Get
                ' Returns isInactive.
                Return Me.isInactiveField
            End Get
            Set
                ' Stores isInactive.
                Me.isInactiveField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("name")>  _
        Public Property name() As SearchColumnStringField()
            Get
                ' Returns name.
                Return Me.nameField
            End Get
            Set
                ' Stores name.
                Me.nameField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Public Class ExpenseCategorySearchRowBasic
        Inherits SearchRowBasic
        
        ''' <summary>
        ''' ExpenseCategorySearchRowBasic is the widest class here, with eight plain columns and a
        ''' customFieldList. It is the only class in this file that maps a list through a wrapper
        ''' element rather than as flat repeated elements.
        ''' </summary>
        Private accountField() As SearchColumnSelectField
        
        ''' <summary>
        ''' Description string column, declared after account.
        ''' </summary>
        Private descriptionField() As SearchColumnStringField
        
        ''' <summary>
        ''' External identifier column.
        ''' </summary>
        Private externalIdField() As SearchColumnSelectField
        
        ''' <summary>
        ''' Internal identifier column.
        ''' </summary>
        Private internalIdField() As SearchColumnSelectField
        
        ''' <summary>
        ''' Inactive flag column.
        ''' </summary>
        Private isInactiveField() As SearchColumnBooleanField
        
        ''' <summary>
        ''' Name column.
        ''' </summary>
        Private nameField() As SearchColumnStringField
        
        ''' <summary>
        ''' Boolean column written after name and before subsidiary.
        ''' </summary>
        Private rateRequiredField() As SearchColumnBooleanField
        
        ''' <summary>
        ''' Subsidiary select column. It is an array, so a row can list several subsidiaries.
        ''' </summary>
        Private subsidiaryField() As SearchColumnSelectField
        
        ''' <summary>
        ''' Backing array for the custom columns. Unlike the other fields, it is serialized inside a
        ''' single customFieldList wrapper element.
        ''' </summary>
        Private customFieldListField() As SearchColumnCustomField
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("account")>  _
        Public Property account() As SearchColumnSelectField()
            Get
                ' Returns the account select array.
                Return Me.accountField
            End Get
            Set
                ' Stores account.
                Me.accountField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("description")>  _
        Public Property description() As SearchColumnStringField()
            Get
                ' Returns description.
                Return Me.descriptionField
            End Get
            Set
                ' Stores description.
                Me.descriptionField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("externalId")>  _
        Public Property externalId() As SearchColumnSelectField()
            Get
                ' Returns externalId.
                Return Me.externalIdField
            End Get
            Set
                ' Stores externalId.
                Me.externalIdField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("internalId")>  _
        Public Property internalId() As SearchColumnSelectField()
            Get
                ' Returns internalId.
                Return Me.internalIdField
            End Get
            Set
                ' Stores internalId.
                Me.internalIdField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("isInactive")>  _
        Public Property isInactive() As SearchColumnBooleanField()
            Get
                ' Returns isInactive.
                Return Me.isInactiveField
            End Get
            Set
                ' Stores isInactive.
                Me.isInactiveField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("name")>  _
        Public Property name() As SearchColumnStringField()
            Get
                ' Returns name.
                Return Me.nameField
            End Get
            Set
                ' Stores name.
                Me.nameField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("rateRequired")>  _
        Public Property rateRequired() As SearchColumnBooleanField()
            Get
                ' Returns rateRequired.
                Return Me.rateRequiredField
            End Get
            Set
                ' Stores rateRequired.
                Me.rateRequiredField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("subsidiary")>  _
        Public Property subsidiary() As SearchColumnSelectField()
            Get
                ' Returns the subsidiary array. Its length is the number of subsidiary elements
                ' read.
                Return Me.subsidiaryField
            End Get
            Set
                ' Stores subsidiary. Each item becomes its own subsidiary element.
                Me.subsidiaryField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlArrayItemAttribute("customField", Namespace:="urn:core_2023_2.platform.webservices.netsuite.com", IsNullable:=false)>  _
        Public Property customFieldList() As SearchColumnCustomField()
            Get
                ' Here the array-item attribute makes the serializer write one customFieldList
                ' wrapper whose children are customField elements in the core namespace, not the
                ' common one. For example, three items give one wrapper holding three customField
                ' elements.
                Return Me.customFieldListField
            End Get
            Set
                ' Stores the custom column array. With IsNullable false, the serializer writes no
                ' xsi:nil marker for an item that is Nothing.
                Me.customFieldListField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Public Class CustomerStatusSearchRowBasic
        Inherits SearchRowBasic
        
        ''' <summary>
        ''' CustomerStatusSearchRowBasic adds includeInLeadReports and probability to the
        ''' description, identifier, flag and name layout.
        ''' </summary>
        Private descriptionField() As SearchColumnStringField
        
        ''' <summary>
        ''' External identifier column.
        ''' </summary>
        Private externalIdField() As SearchColumnSelectField
        
        ''' <summary>
        ''' A boolean column declared between externalId and internalId. That position sets its
        ''' place in the output.
        ''' </summary>
        Private includeInLeadReportsField() As SearchColumnBooleanField
        
        ''' <summary>
        ''' Internal identifier column.
        ''' </summary>
        Private internalIdField() As SearchColumnSelectField
        
        ''' <summary>
        ''' Inactive flag column.
        ''' </summary>
        Private isInactiveField() As SearchColumnBooleanField
        
        ''' <summary>
        ''' Name column.
        ''' </summary>
        Private nameField() As SearchColumnStringField
        
        ''' <summary>
        ''' Typed as a string column, unlike the double column in PriceLevelSearchRowBasic. A caller
        ''' that wants a number must parse the text.
        ''' </summary>
        Private probabilityField() As SearchColumnStringField
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("description")>  _
        Public Property description() As SearchColumnStringField()
            Get
                ' Returns description.
                Return Me.descriptionField
            End Get
            Set
                ' Stores description.
                Me.descriptionField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("externalId")>  _
        Public Property externalId() As SearchColumnSelectField()
            Get
                ' Returns externalId.
                Return Me.externalIdField
            End Get
            Set
                ' Stores externalId.
                Me.externalIdField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("includeInLeadReports")>  _
        Public Property includeInLeadReports() As SearchColumnBooleanField()
            Get
                ' Returns includeInLeadReports.
                Return Me.includeInLeadReportsField
            End Get
            Set
                ' Stores includeInLeadReports.
                Me.includeInLeadReportsField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("internalId")>  _
        Public Property internalId() As SearchColumnSelectField()
            Get
                ' Returns internalId.
                Return Me.internalIdField
            End Get
            Set
                ' Stores internalId.
                Me.internalIdField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("isInactive")>  _
        Public Property isInactive() As SearchColumnBooleanField()
            Get
                ' Returns isInactive.
                Return Me.isInactiveField
            End Get
            Set
                ' Stores isInactive.
                Me.isInactiveField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("name")>  _
        Public Property name() As SearchColumnStringField()
            Get
                ' Returns name.
                Return Me.nameField
            End Get
            Set
                ' Stores name.
                Me.nameField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("probability")>  _
        Public Property probability() As SearchColumnStringField()
            Get
                ' Returns the probability text array. Nothing here checks its format.
                Return Me.probabilityField
            End Get
            Set
                ' Stores probability exactly as given.
                Me.probabilityField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Public Class CustomerCategorySearchRowBasic
        Inherits SearchRowBasic
        
        ''' <summary>
        ''' CustomerCategorySearchRowBasic carries only the four base columns: the two identifiers,
        ''' the inactive flag and name.
        ''' </summary>
        Private externalIdField() As SearchColumnSelectField
        
        ''' <summary>
        ''' Internal identifier column.
        ''' </summary>
        Private internalIdField() As SearchColumnSelectField
        
        ''' <summary>
        ''' Inactive flag column.
        ''' </summary>
        Private isInactiveField() As SearchColumnBooleanField
        
        ''' <summary>
        ''' Name column.
        ''' </summary>
        Private nameField() As SearchColumnStringField
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("externalId")>  _
        Public Property externalId() As SearchColumnSelectField()
            Get
                ' Returns externalId.
                Return Me.externalIdField
            End Get
            Set
                ' Stores externalId.
                Me.externalIdField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("internalId")>  _
        Public Property internalId() As SearchColumnSelectField()
            Get
                ' Returns internalId.
                Return Me.internalIdField
            End Get
            Set
                ' Stores internalId.
                Me.internalIdField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("isInactive")>  _
        Public Property isInactive() As SearchColumnBooleanField()
            Get
                ' Returns isInactive.
                Return Me.isInactiveField
            End Get
            Set
                ' Stores isInactive.
                Me.isInactiveField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("name")>  _
        Public Property name() As SearchColumnStringField()
            Get
                ' Returns name.
                Return Me.nameField
            End Get
            Set
                ' Stores name.
                Me.nameField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Public Class ContactRoleSearchRowBasic
        Inherits SearchRowBasic
        
        ''' <summary>
        ''' ContactRoleSearchRowBasic uses the description-first five-column layout.
        ''' </summary>
        Private descriptionField() As SearchColumnStringField
        
        ''' <summary>
        ''' External identifier column.
        ''' </summary>
        Private externalIdField() As SearchColumnSelectField
        
        ''' <summary>
        ''' Internal identifier column.
        ''' </summary>
        Private internalIdField() As SearchColumnSelectField
        
        ''' <summary>
        ''' Inactive flag column.
        ''' </summary>
        Private isInactiveField() As SearchColumnBooleanField
        
        ''' <summary>
        ''' Name column.
        ''' </summary>
        Private nameField() As SearchColumnStringField
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("description")>  _
        Public Property description() As SearchColumnStringField()
            Get
                ' Returns description.
                Return Me.descriptionField
            End Get
            Set
                ' Stores description.
                Me.descriptionField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("externalId")>  _
        Public Property externalId() As SearchColumnSelectField()
            Get
                ' Returns externalId.
                Return Me.externalIdField
            End Get
            Set
                ' Stores externalId.
                Me.externalIdField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("internalId")>  _
        Public Property internalId() As SearchColumnSelectField()
            Get
                ' Returns internalId.
                Return Me.internalIdField
            End Get
            Set
                ' Stores internalId.
                Me.internalIdField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("isInactive")>  _
        Public Property isInactive() As SearchColumnBooleanField()
            Get
                ' Returns isInactive.
                Return Me.isInactiveField
            End Get
            Set
                ' Stores isInactive.
                Me.isInactiveField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("name")>  _
        Public Property name() As SearchColumnStringField()
            Get
                ' Returns name.
                Return Me.nameField
            End Get
            Set
                ' Stores name.
                Me.nameField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Public Class ContactCategorySearchRowBasic
        Inherits SearchRowBasic
        
        ''' <summary>
        ''' ContactCategorySearchRowBasic adds a boolean column whose element name is the reserved
        ''' word private.
        ''' </summary>
        Private externalIdField() As SearchColumnSelectField
        
        ''' <summary>
        ''' Internal identifier column.
        ''' </summary>
        Private internalIdField() As SearchColumnSelectField
        
        ''' <summary>
        ''' Inactive flag column.
        ''' </summary>
        Private isInactiveField() As SearchColumnBooleanField
        
        ''' <summary>
        ''' Name column.
        ''' </summary>
        Private nameField() As SearchColumnStringField
        
        ''' <summary>
        ''' The backing field can use this name because only the bare keyword is reserved.
        ''' </summary>
        Private privateField() As SearchColumnBooleanField
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("externalId")>  _
        Public Property externalId() As SearchColumnSelectField()
            Get
                ' Returns externalId.
                Return Me.externalIdField
            End Get
            Set
                ' Stores externalId.
                Me.externalIdField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("internalId")>  _
        Public Property internalId() As SearchColumnSelectField()
            Get
                ' Returns internalId.
                Return Me.internalIdField
            End Get
            Set
                ' Stores internalId.
                Me.internalIdField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("isInactive")>  _
        Public Property isInactive() As SearchColumnBooleanField()
            Get
                ' Returns isInactive.
                Return Me.isInactiveField
            End Get
            Set
                ' Stores isInactive.
                Me.isInactiveField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("name")>  _
        Public Property name() As SearchColumnStringField()
            Get
                ' Returns name.
                Return Me.nameField
            End Get
            Set
                ' Stores name.
                Me.nameField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("private")>  _
        Public Property [private]() As SearchColumnBooleanField()
            Get
                ' The property is declared as [private] because brackets escape the keyword in
                ' Visual Basic. Callers must write the brackets too, while the attribute keeps the
                ' element name as plain private.
                Return Me.privateField
            End Get
            Set
                ' Stores the private column array by reference, like every other setter here.
                Me.privateField = value
            End Set
        End Property
    End Class
    
End Namespace
