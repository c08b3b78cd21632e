' Holds the data for a set of accounting list records and their nested list types, so that an
' XmlSerializer-based SOAP client can turn them into XML and back in the accounting lists
' namespace set on each type. Each class is a bag of private fields behind pass-through
' properties, and its attributes only take effect inside the serializer. XmlAttribute members
' become attributes, array members become repeated or wrapped elements, and each Specified flag
' decides whether its partner value is written at all. Callers set a value and then its flag; when
' reading, the serializer raises the flag itself for every element it finds.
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
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class InventoryItemHierarchyVersionsList

        ''' <summary>
        ''' Backing array for the hierarchy version entries. Because the property carries
        ''' XmlElement, each entry is written as its own inventoryItemHierarchyVersions element
        ''' directly inside the list element, with no inner wrapper, and a null array writes no
        ''' entries.
        ''' </summary>
        Private inventoryItemHierarchyVersionsField() As InventoryItemHierarchyVersions

        ''' <summary>
        ''' Starts as True to match the DefaultValue(true) on replaceAll, so a new list leaves the
        ''' attribute out. The serializer writes replaceAll="false" only after a caller sets it to
        ''' False, and reading XML that lacks the attribute leaves it True.
        ''' </summary>
        Private replaceAllField As Boolean = true

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("inventoryItemHierarchyVersions")>  _
        Public Property inventoryItemHierarchyVersions() As InventoryItemHierarchyVersions()
            Get
                ' Returns the stored array instance itself, not a copy, so changing an element
                ' through the result changes what this list will serialize.
                Return Me.inventoryItemHierarchyVersionsField
            End Get
            Set
                ' Swaps the whole array reference without checking it; Nothing is accepted and
                ' means no entry elements are produced.
                Me.inventoryItemHierarchyVersionsField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute(),  _
         System.ComponentModel.DefaultValueAttribute(true)>  _
        Public Property replaceAll() As Boolean
            Get
                ' After reading XML, this is False only when the incoming element carried
                ' replaceAll="false"; any other case keeps the initial True.
                Return Me.replaceAllField
            End Get
            Set
                ' Setting False makes the serializer emit the attribute; setting True again drops
                ' it from the output because it then equals the declared default.
                Me.replaceAllField = value
            End Set
        End Property
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class InventoryItemHierarchyVersions

        ''' <summary>
        ''' A plain Boolean defaults to False, so False cannot be told apart from never set;
        ''' isIncludedFieldSpecified decides whether the value is sent.
        ''' </summary>
        Private isIncludedField As Boolean

        ''' <summary>
        ''' Starts False, which keeps isIncluded out of the XML. Example: isIncluded = False with
        ''' this flag True writes a false element, while the same value with the flag left False
        ''' writes nothing.
        ''' </summary>
        Private isIncludedFieldSpecified As Boolean

        ''' <summary>
        ''' A reference to another record; being a reference type, it needs no Specified flag, and
        ''' Nothing simply leaves the element out.
        ''' </summary>
        Private hierarchyVersionField As RecordRef

        ''' <summary>
        ''' Date is a value type that starts at its minimum value, so without
        ''' startDateFieldSpecified a record that was never given a date would still carry one; the
        ''' flag keeps that default off the wire.
        ''' </summary>
        Private startDateField As Date

        ''' <summary>
        ''' Must be True for startDate to be written; the serializer sets it to True when it reads a
        ''' startDate element.
        ''' </summary>
        Private startDateFieldSpecified As Boolean

        ''' <summary>
        ''' Same pattern as startDate. No check compares it with startDate, so an end before the
        ''' start is stored as given.
        ''' </summary>
        Private endDateField As Date

        ''' <summary>
        ''' Gates endDate independently of startDateFieldSpecified, so either date can be sent
        ''' alone.
        ''' </summary>
        Private endDateFieldSpecified As Boolean

        ''' <summary>
        ''' A second record reference, with no flag; Nothing omits the element.
        ''' </summary>
        Private hierarchyNodeField As RecordRef

        '''<remarks/>
        Public Property isIncluded() As Boolean
            Get
                Return Me.isIncludedField
            End Get
            Set
                ' Only stores the value and leaves isIncludedSpecified alone, so a caller who sets
                ' just this property sends nothing for it.
                Me.isIncludedField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property isIncludedSpecified() As Boolean
            Get
                ' After deserialization this reads True exactly when the isIncluded element was
                ' present in the XML.
                Return Me.isIncludedFieldSpecified
            End Get
            Set
                ' XmlIgnore keeps the flag itself out of the XML, while the serializer still finds
                ' it by its name to decide whether isIncluded is written.
                Me.isIncludedFieldSpecified = value
            End Set
        End Property

        '''<remarks/>
        Public Property hierarchyVersion() As RecordRef
            Get
                Return Me.hierarchyVersionField
            End Get
            Set
                ' Stores the reference as given, so later changes to that RecordRef object show up
                ' when this entry is serialized.
                Me.hierarchyVersionField = value
            End Set
        End Property

        '''<remarks/>
        Public Property startDate() As Date
            Get
                Return Me.startDateField
            End Get
            Set
                ' Assigning a date does not mark it as present; set startDateSpecified to True as
                ' well, or the date is dropped on write.
                Me.startDateField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property startDateSpecified() As Boolean
            Get
                Return Me.startDateFieldSpecified
            End Get
            Set
                ' Clearing this after a date was set keeps the stored date in memory but stops it
                ' from being serialized.
                Me.startDateFieldSpecified = value
            End Set
        End Property

        '''<remarks/>
        Public Property endDate() As Date
            Get
                Return Me.endDateField
            End Get
            Set
                ' Stored as given, with no range check against startDate or against the type's
                ' minimum value.
                Me.endDateField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property endDateSpecified() As Boolean
            Get
                ' True after reading only when an endDate element appeared in the incoming XML.
                Return Me.endDateFieldSpecified
            End Get
            Set
                Me.endDateFieldSpecified = value
            End Set
        End Property

        '''<remarks/>
        Public Property hierarchyNode() As RecordRef
            Get
                Return Me.hierarchyNodeField
            End Get
            Set
                ' Replaces the node reference; Nothing is allowed and removes the element from the
                ' next write.
                Me.hierarchyNodeField = value
            End Set
        End Property
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class LeadSource
        Inherits Record

        ''' <summary>
        ''' String fields need no Specified partner, because Nothing already means absent and leaves
        ''' the name element out.
        ''' </summary>
        Private nameField As String

        Private descriptionField As String

        ''' <summary>
        ''' Value-type flag whose False default would otherwise always be sent;
        ''' isInactiveFieldSpecified controls whether it goes out.
        ''' </summary>
        Private isInactiveField As Boolean

        ''' <summary>
        ''' Example: to send isInactive = True, set both isInactive and isInactiveSpecified to True;
        ''' setting only the first sends nothing.
        ''' </summary>
        Private isInactiveFieldSpecified As Boolean

        ''' <summary>
        ''' Written as an internalId attribute on the record element rather than as a child element,
        ''' because the property carries XmlAttribute; Nothing omits the attribute.
        ''' </summary>
        Private internalIdField As String

        ''' <summary>
        ''' Serialized the same way as internalId, as an attribute that is skipped when Nothing; no
        ''' code here links the two identifiers.
        ''' </summary>
        Private externalIdField As String

        '''<remarks/>
        Public Property name() As String
            Get
                Return Me.nameField
            End Get
            Set
                Me.nameField = value
            End Set
        End Property

        '''<remarks/>
        Public Property description() As String
            Get
                Return Me.descriptionField
            End Get
            Set
                Me.descriptionField = value
            End Set
        End Property

        '''<remarks/>
        Public Property isInactive() As Boolean
            Get
                Return Me.isInactiveField
            End Get
            Set
                ' Stores only the Boolean; the separate isInactiveSpecified setter is what makes
                ' it appear in the output.
                Me.isInactiveField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property isInactiveSpecified() As Boolean
            Get
                Return Me.isInactiveFieldSpecified
            End Get
            Set
                ' Set by the serializer on read when isInactive is present, and read by it on
                ' write to decide whether to emit isInactive.
                Me.isInactiveFieldSpecified = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property internalId() As String
            Get
                Return Me.internalIdField
            End Get
            Set
                Me.internalIdField = value
            End Set
        End Property

        '''<remarks/>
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

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class PaymentMethod
        Inherits Record

        ''' <summary>
        ''' Nothing leaves the name element out of the request.
        ''' </summary>
        Private nameField As String

        ''' <summary>
        ''' The creditCard value, sent only when creditCardFieldSpecified is True.
        ''' </summary>
        Private creditCardField As Boolean

        ''' <summary>
        ''' Example: creditCard = True with this flag False produces no creditCard element, so the
        ''' receiving side sees no value at all.
        ''' </summary>
        Private creditCardFieldSpecified As Boolean

        ''' <summary>
        ''' Boolean partner of undepFundsFieldSpecified; its False default is never sent by itself.
        ''' </summary>
        Private undepFundsField As Boolean

        ''' <summary>
        ''' Gates undepFunds the same way; no code ties it to accountField, so both can be set or
        ''' left out independently.
        ''' </summary>
        Private undepFundsFieldSpecified As Boolean

        ''' <summary>
        ''' A reference to a record with no flag, because a null reference already marks it as
        ''' absent.
        ''' </summary>
        Private accountField As RecordRef

        Private isInactiveField As Boolean

        Private isInactiveFieldSpecified As Boolean

        ''' <summary>
        ''' The online setting for this payment method, sent only when its Specified flag below is
        ''' True.
        ''' </summary>
        Private isOnlineField As Boolean

        Private isOnlineFieldSpecified As Boolean

        ''' <summary>
        ''' Holds the nested visuals wrapper by reference; Nothing omits the whole visualsList
        ''' element, including its replaceAll attribute.
        ''' </summary>
        Private visualsListField As PaymentMethodVisualsList

        ''' <summary>
        ''' The debit card setting, paired with isDebitCardFieldSpecified like the other Booleans
        ''' here.
        ''' </summary>
        Private isDebitCardField As Boolean

        Private isDebitCardFieldSpecified As Boolean

        ''' <summary>
        ''' Array serialized as a merchantAccountsList wrapper element whose children are recordRef
        ''' elements, because the property carries XmlArrayItem rather than XmlElement.
        ''' </summary>
        Private merchantAccountsListField() As RecordRef

        ''' <summary>
        ''' A string written as an element when not Nothing; the class does not check its format.
        ''' </summary>
        Private payPalEmailAddressField As String

        ''' <summary>
        ''' Also a string with no Specified partner; any value is accepted and passed through as
        ''' text.
        ''' </summary>
        Private expressCheckoutArrangementField As String

        ''' <summary>
        ''' Sent only when useExpressCheckoutFieldSpecified is True; no code relates it to
        ''' expressCheckoutArrangement.
        ''' </summary>
        Private useExpressCheckoutField As Boolean

        ''' <summary>
        ''' Starts False, so the express checkout setting stays out of the XML until a caller raises
        ''' this flag.
        ''' </summary>
        Private useExpressCheckoutFieldSpecified As Boolean

        ''' <summary>
        ''' Backing field for the internalId attribute; Nothing means no attribute is written.
        ''' </summary>
        Private internalIdField As String

        Private externalIdField As String

        '''<remarks/>
        Public Property name() As String
            Get
                Return Me.nameField
            End Get
            Set
                Me.nameField = value
            End Set
        End Property

        '''<remarks/>
        Public Property creditCard() As Boolean
            Get
                Return Me.creditCardField
            End Get
            Set
                ' Setting creditCard does not touch creditCardSpecified, so the two must be set
                ' together.
                Me.creditCardField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property creditCardSpecified() As Boolean
            Get
                Return Me.creditCardFieldSpecified
            End Get
            Set
                ' The serializer reads this flag by name on write, and XmlIgnore keeps it from
                ' appearing as an element itself.
                Me.creditCardFieldSpecified = value
            End Set
        End Property

        '''<remarks/>
        Public Property undepFunds() As Boolean
            Get
                Return Me.undepFundsField
            End Get
            Set
                Me.undepFundsField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property undepFundsSpecified() As Boolean
            Get
                Return Me.undepFundsFieldSpecified
            End Get
            Set
                Me.undepFundsFieldSpecified = value
            End Set
        End Property

        '''<remarks/>
        Public Property account() As RecordRef
            Get
                Return Me.accountField
            End Get
            Set
                ' Replaces the account reference with no check; Nothing drops the account element.
                Me.accountField = value
            End Set
        End Property

        '''<remarks/>
        Public Property isInactive() As Boolean
            Get
                Return Me.isInactiveField
            End Get
            Set
                Me.isInactiveField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property isInactiveSpecified() As Boolean
            Get
                Return Me.isInactiveFieldSpecified
            End Get
            Set
                Me.isInactiveFieldSpecified = value
            End Set
        End Property

        '''<remarks/>
        Public Property isOnline() As Boolean
            Get
                Return Me.isOnlineField
            End Get
            Set
                Me.isOnlineField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property isOnlineSpecified() As Boolean
            Get
                Return Me.isOnlineFieldSpecified
            End Get
            Set
                Me.isOnlineFieldSpecified = value
            End Set
        End Property

        '''<remarks/>
        Public Property visualsList() As PaymentMethodVisualsList
            Get
                Return Me.visualsListField
            End Get
            Set
                ' Stores the wrapper object by reference, so later edits to its array or to
                ' replaceAll are seen at serialization time.
                Me.visualsListField = value
            End Set
        End Property

        '''<remarks/>
        Public Property isDebitCard() As Boolean
            Get
                Return Me.isDebitCardField
            End Get
            Set
                Me.isDebitCardField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property isDebitCardSpecified() As Boolean
            Get
                Return Me.isDebitCardFieldSpecified
            End Get
            Set
                Me.isDebitCardFieldSpecified = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlArrayItemAttribute("recordRef", [Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com", IsNullable:=false)>  _
        Public Property merchantAccountsList() As RecordRef()
            Get
                ' Returns the same array instance; the recordRef children take the core platform
                ' namespace named on XmlArrayItem, not the accounting namespace of this type.
                Return Me.merchantAccountsListField
            End Get
            Set
                ' Stores the array as given. Because IsNullable is False, entries that are Nothing
                ' are not written, so an array of three with one Nothing entry yields two
                ' recordRef elements.
                Me.merchantAccountsListField = value
            End Set
        End Property

        '''<remarks/>
        Public Property payPalEmailAddress() As String
            Get
                Return Me.payPalEmailAddressField
            End Get
            Set
                Me.payPalEmailAddressField = value
            End Set
        End Property

        '''<remarks/>
        Public Property expressCheckoutArrangement() As String
            Get
                Return Me.expressCheckoutArrangementField
            End Get
            Set
                Me.expressCheckoutArrangementField = value
            End Set
        End Property

        '''<remarks/>
        Public Property useExpressCheckout() As Boolean
            Get
                Return Me.useExpressCheckoutField
            End Get
            Set
                ' Stores the Boolean only; useExpressCheckoutSpecified must also be True for it to
                ' be sent.
                Me.useExpressCheckoutField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property useExpressCheckoutSpecified() As Boolean
            Get
                Return Me.useExpressCheckoutFieldSpecified
            End Get
            Set
                ' Cleared again, it suppresses useExpressCheckout on the next write while the
                ' stored Boolean stays as it was.
                Me.useExpressCheckoutFieldSpecified = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property internalId() As String
            Get
                Return Me.internalIdField
            End Get
            Set
                Me.internalIdField = value
            End Set
        End Property

        '''<remarks/>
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

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class PaymentMethodVisualsList

        ''' <summary>
        ''' Entries are written as repeated paymentMethodVisuals elements directly inside the list
        ''' element, through the XmlElement on the property; a null array writes none.
        ''' </summary>
        Private paymentMethodVisualsField() As PaymentMethodVisuals

        ''' <summary>
        ''' Initialized to True in step with DefaultValue(true), so the attribute is only written as
        ''' replaceAll="false" after a caller sets it False.
        ''' </summary>
        Private replaceAllField As Boolean = true

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("paymentMethodVisuals")>  _
        Public Property paymentMethodVisuals() As PaymentMethodVisuals()
            Get
                ' Returns the stored array itself, so edits through it affect the next
                ' serialization.
                Return Me.paymentMethodVisualsField
            End Get
            Set
                ' Accepts any array, including Nothing or an empty array; neither produces entry
                ' elements.
                Me.paymentMethodVisualsField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute(),  _
         System.ComponentModel.DefaultValueAttribute(true)>  _
        Public Property replaceAll() As Boolean
            Get
                Return Me.replaceAllField
            End Get
            Set
                ' False is the only value that shows in the XML; True matches the default and is
                ' left out.
                Me.replaceAllField = value
            End Set
        End Property
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class PaymentMethodVisuals

        ''' <summary>
        ''' A plain string with no Specified partner; Nothing omits the flags element, and the text
        ''' is passed through unchecked.
        ''' </summary>
        Private flagsField As String

        ''' <summary>
        ''' Same treatment as flags; the two strings are independent, and either may be Nothing.
        ''' </summary>
        Private locationField As String

        '''<remarks/>
        Public Property flags() As String
            Get
                Return Me.flagsField
            End Get
            Set
                ' Stores the string as given, with no parsing or validation.
                Me.flagsField = value
            End Set
        End Property

        '''<remarks/>
        Public Property location() As String
            Get
                Return Me.locationField
            End Get
            Set
                Me.locationField = value
            End Set
        End Property
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class NoteType
        Inherits Record

        ''' <summary>
        ''' Nothing leaves the name element out.
        ''' </summary>
        Private nameField As String

        Private descriptionField As String

        ''' <summary>
        ''' Needs isInactiveFieldSpecified set to True before its value, True or False, is sent.
        ''' </summary>
        Private isInactiveField As Boolean

        Private isInactiveFieldSpecified As Boolean

        ''' <summary>
        ''' Backs the internalId attribute of the note type element; Nothing omits it.
        ''' </summary>
        Private internalIdField As String

        Private externalIdField As String

        '''<remarks/>
        Public Property name() As String
            Get
                Return Me.nameField
            End Get
            Set
                Me.nameField = value
            End Set
        End Property

        '''<remarks/>
        Public Property description() As String
            Get
                Return Me.descriptionField
            End Get
            Set
                Me.descriptionField = value
            End Set
        End Property

        '''<remarks/>
        Public Property isInactive() As Boolean
            Get
                Return Me.isInactiveField
            End Get
            Set
                Me.isInactiveField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property isInactiveSpecified() As Boolean
            Get
                Return Me.isInactiveFieldSpecified
            End Get
            Set
                ' Raise this after setting isInactive, or the inactive setting is not transmitted.
                Me.isInactiveFieldSpecified = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property internalId() As String
            Get
                Return Me.internalIdField
            End Get
            Set
                Me.internalIdField = value
            End Set
        End Property

        '''<remarks/>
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

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class Term
        Inherits Record

        ''' <summary>
        ''' A string; Nothing leaves the name element out of the term.
        ''' </summary>
        Private nameField As String

        ''' <summary>
        ''' The dateDriven Boolean, paired with dateDrivenFieldSpecified. No code here requires it
        ''' to match which day or percent fields are filled in.
        ''' </summary>
        Private dateDrivenField As Boolean

        ''' <summary>
        ''' Must be True for dateDriven to be written, including when the value is False.
        ''' </summary>
        Private dateDrivenFieldSpecified As Boolean

        ''' <summary>
        ''' Long value; example: daysUntilNetDue = 30 with daysUntilNetDueSpecified = True writes
        ''' 30, while leaving the flag False writes no element even though the field holds 30.
        ''' </summary>
        Private daysUntilNetDueField As Long

        ''' <summary>
        ''' Starts False, so the default 0 in daysUntilNetDueField is never sent unless a caller
        ''' opts in.
        ''' </summary>
        Private daysUntilNetDueFieldSpecified As Boolean

        ''' <summary>
        ''' Double whose 0 default cannot mark absence, hence the flag below; the value is not
        ''' range-checked, so 150 or -5 are stored and sent as given.
        ''' </summary>
        Private discountPercentField As Double

        ''' <summary>
        ''' Gates discountPercent; the serializer sets it to True when it reads that element.
        ''' </summary>
        Private discountPercentFieldSpecified As Boolean

        ''' <summary>
        ''' A Long sent only under daysUntilExpiryFieldSpecified; nothing links it to
        ''' daysUntilNetDue.
        ''' </summary>
        Private daysUntilExpiryField As Long

        Private daysUntilExpiryFieldSpecified As Boolean

        ''' <summary>
        ''' Long with no range check, so values outside 1 to 31 are kept as given.
        ''' </summary>
        Private dayOfMonthNetDueField As Long

        Private dayOfMonthNetDueFieldSpecified As Boolean

        ''' <summary>
        ''' Another Long gated by its own flag; no code checks it against dayOfMonthNetDue.
        ''' </summary>
        Private dueNextMonthIfWithinDaysField As Long

        Private dueNextMonthIfWithinDaysFieldSpecified As Boolean

        ''' <summary>
        ''' A separate Double from discountPercent, with its own flag; both can be sent in the same
        ''' request.
        ''' </summary>
        Private discountPercentDateDrivenField As Double

        Private discountPercentDateDrivenFieldSpecified As Boolean

        ''' <summary>
        ''' A Long paired with dayDiscountExpiresFieldSpecified, with no range check.
        ''' </summary>
        Private dayDiscountExpiresField As Long

        Private dayDiscountExpiresFieldSpecified As Boolean

        ''' <summary>
        ''' The preferred Boolean, sent only when preferredFieldSpecified is True.
        ''' </summary>
        Private preferredField As Boolean

        Private preferredFieldSpecified As Boolean

        Private isInactiveField As Boolean

        Private isInactiveFieldSpecified As Boolean

        ''' <summary>
        ''' The installment Boolean with its own flag; no code requires the recurrence or percentage
        ''' fields when it is True.
        ''' </summary>
        Private installmentField As Boolean

        Private installmentFieldSpecified As Boolean

        ''' <summary>
        ''' The recurrence frequency value, held with its own Specified flag like the other optional
        ''' values here.
        ''' </summary>
        Private recurrenceFrequencyField As TermRecurrenceFrequency

        ''' <summary>
        ''' Until this is True, recurrenceFrequency is not serialized, whatever value it holds.
        ''' </summary>
        Private recurrenceFrequencyFieldSpecified As Boolean

        ''' <summary>
        ''' A Long gated by recurrenceCountFieldSpecified; the class does not compare it with the
        ''' number of entries in percentagesList.
        ''' </summary>
        Private recurrenceCountField As Long

        Private recurrenceCountFieldSpecified As Boolean

        ''' <summary>
        ''' A Long with its own flag; zero or negative values are accepted.
        ''' </summary>
        Private repeatEveryField As Long

        Private repeatEveryFieldSpecified As Boolean

        ''' <summary>
        ''' The splitEvenly Boolean with its own flag; nothing clears percentagesList when it is
        ''' True.
        ''' </summary>
        Private splitEvenlyField As Boolean

        Private splitEvenlyFieldSpecified As Boolean

        ''' <summary>
        ''' Holds the percentages wrapper by reference; Nothing omits the element entirely.
        ''' </summary>
        Private percentagesListField As TermPercentagesList

        Private internalIdField As String

        Private externalIdField As String

        '''<remarks/>
        Public Property name() As String
            Get
                Return Me.nameField
            End Get
            Set
                Me.nameField = value
            End Set
        End Property

        '''<remarks/>
        Public Property dateDriven() As Boolean
            Get
                Return Me.dateDrivenField
            End Get
            Set
                ' Assigns only the Boolean; dateDrivenSpecified has to be raised as well.
                Me.dateDrivenField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property dateDrivenSpecified() As Boolean
            Get
                Return Me.dateDrivenFieldSpecified
            End Get
            Set
                Me.dateDrivenFieldSpecified = value
            End Set
        End Property

        '''<remarks/>
        Public Property daysUntilNetDue() As Long
            Get
                Return Me.daysUntilNetDueField
            End Get
            Set
                ' No bounds check is applied to the Long.
                Me.daysUntilNetDueField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property daysUntilNetDueSpecified() As Boolean
            Get
                Return Me.daysUntilNetDueFieldSpecified
            End Get
            Set
                Me.daysUntilNetDueFieldSpecified = value
            End Set
        End Property

        '''<remarks/>
        Public Property discountPercent() As Double
            Get
                Return Me.discountPercentField
            End Get
            Set
                ' Stores the Double as given, including NaN or infinity.
                Me.discountPercentField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property discountPercentSpecified() As Boolean
            Get
                Return Me.discountPercentFieldSpecified
            End Get
            Set
                Me.discountPercentFieldSpecified = value
            End Set
        End Property

        '''<remarks/>
        Public Property daysUntilExpiry() As Long
            Get
                Return Me.daysUntilExpiryField
            End Get
            Set
                Me.daysUntilExpiryField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property daysUntilExpirySpecified() As Boolean
            Get
                Return Me.daysUntilExpiryFieldSpecified
            End Get
            Set
                Me.daysUntilExpiryFieldSpecified = value
            End Set
        End Property

        '''<remarks/>
        Public Property dayOfMonthNetDue() As Long
            Get
                Return Me.dayOfMonthNetDueField
            End Get
            Set
                Me.dayOfMonthNetDueField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property dayOfMonthNetDueSpecified() As Boolean
            Get
                Return Me.dayOfMonthNetDueFieldSpecified
            End Get
            Set
                Me.dayOfMonthNetDueFieldSpecified = value
            End Set
        End Property

        '''<remarks/>
        Public Property dueNextMonthIfWithinDays() As Long
            Get
                Return Me.dueNextMonthIfWithinDaysField
            End Get
            Set
                Me.dueNextMonthIfWithinDaysField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property dueNextMonthIfWithinDaysSpecified() As Boolean
            Get
                Return Me.dueNextMonthIfWithinDaysFieldSpecified
            End Get
            Set
                Me.dueNextMonthIfWithinDaysFieldSpecified = value
            End Set
        End Property

        '''<remarks/>
        Public Property discountPercentDateDriven() As Double
            Get
                Return Me.discountPercentDateDrivenField
            End Get
            Set
                Me.discountPercentDateDrivenField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property discountPercentDateDrivenSpecified() As Boolean
            Get
                Return Me.discountPercentDateDrivenFieldSpecified
            End Get
            Set
                Me.discountPercentDateDrivenFieldSpecified = value
            End Set
        End Property

        '''<remarks/>
        Public Property dayDiscountExpires() As Long
            Get
                Return Me.dayDiscountExpiresField
            End Get
            Set
                Me.dayDiscountExpiresField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property dayDiscountExpiresSpecified() As Boolean
            Get
                Return Me.dayDiscountExpiresFieldSpecified
            End Get
            Set
                Me.dayDiscountExpiresFieldSpecified = value
            End Set
        End Property

        '''<remarks/>
        Public Property preferred() As Boolean
            Get
                Return Me.preferredField
            End Get
            Set
                Me.preferredField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property preferredSpecified() As Boolean
            Get
                Return Me.preferredFieldSpecified
            End Get
            Set
                Me.preferredFieldSpecified = value
            End Set
        End Property

        '''<remarks/>
        Public Property isInactive() As Boolean
            Get
                Return Me.isInactiveField
            End Get
            Set
                Me.isInactiveField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property isInactiveSpecified() As Boolean
            Get
                Return Me.isInactiveFieldSpecified
            End Get
            Set
                Me.isInactiveFieldSpecified = value
            End Set
        End Property

        '''<remarks/>
        Public Property installment() As Boolean
            Get
                Return Me.installmentField
            End Get
            Set
                Me.installmentField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property installmentSpecified() As Boolean
            Get
                Return Me.installmentFieldSpecified
            End Get
            Set
                Me.installmentFieldSpecified = value
            End Set
        End Property

        '''<remarks/>
        Public Property recurrenceFrequency() As TermRecurrenceFrequency
            Get
                Return Me.recurrenceFrequencyField
            End Get
            Set
                ' Stores the value only; recurrenceFrequencySpecified decides whether it goes out.
                Me.recurrenceFrequencyField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property recurrenceFrequencySpecified() As Boolean
            Get
                Return Me.recurrenceFrequencyFieldSpecified
            End Get
            Set
                Me.recurrenceFrequencyFieldSpecified = value
            End Set
        End Property

        '''<remarks/>
        Public Property recurrenceCount() As Long
            Get
                Return Me.recurrenceCountField
            End Get
            Set
                Me.recurrenceCountField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property recurrenceCountSpecified() As Boolean
            Get
                Return Me.recurrenceCountFieldSpecified
            End Get
            Set
                Me.recurrenceCountFieldSpecified = value
            End Set
        End Property

        '''<remarks/>
        Public Property repeatEvery() As Long
            Get
                Return Me.repeatEveryField
            End Get
            Set
                Me.repeatEveryField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property repeatEverySpecified() As Boolean
            Get
                Return Me.repeatEveryFieldSpecified
            End Get
            Set
                Me.repeatEveryFieldSpecified = value
            End Set
        End Property

        '''<remarks/>
        Public Property splitEvenly() As Boolean
            Get
                Return Me.splitEvenlyField
            End Get
            Set
                Me.splitEvenlyField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property splitEvenlySpecified() As Boolean
            Get
                Return Me.splitEvenlyFieldSpecified
            End Get
            Set
                Me.splitEvenlyFieldSpecified = value
            End Set
        End Property

        '''<remarks/>
        Public Property percentagesList() As TermPercentagesList
            Get
                Return Me.percentagesListField
            End Get
            Set
                ' Replaces the wrapper reference, so any earlier wrapper object is no longer
                ' serialized from this term.
                Me.percentagesListField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property internalId() As String
            Get
                Return Me.internalIdField
            End Get
            Set
                Me.internalIdField = value
            End Set
        End Property

        '''<remarks/>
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

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class TermPercentagesList

        ''' <summary>
        ''' Entries are written as repeated termPercentages elements directly inside the list,
        ''' through the XmlElement on the property.
        ''' </summary>
        Private termPercentagesField() As TermPercentages

        ''' <summary>
        ''' Kept True in step with DefaultValue(true), so the attribute appears only as
        ''' replaceAll="false".
        ''' </summary>
        Private replaceAllField As Boolean = true

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("termPercentages")>  _
        Public Property termPercentages() As TermPercentages()
            Get
                ' Returns the live array, not a copy.
                Return Me.termPercentagesField
            End Get
            Set
                Me.termPercentagesField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute(),  _
         System.ComponentModel.DefaultValueAttribute(true)>  _
        Public Property replaceAll() As Boolean
            Get
                Return Me.replaceAllField
            End Get
            Set
                ' Setting False causes the attribute to be emitted on the next write; True leaves
                ' it out.
                Me.replaceAllField = value
            End Set
        End Property
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class TermPercentages

        ''' <summary>
        ''' Double with no range check; entries are not required to add up to any total, so two
        ''' entries of 40 are kept exactly as given.
        ''' </summary>
        Private percentageField As Double

        ''' <summary>
        ''' Starts False, so an entry whose flag was never raised is written as an empty
        ''' termPercentages element with no percentage.
        ''' </summary>
        Private percentageFieldSpecified As Boolean

        '''<remarks/>
        Public Property percentage() As Double
            Get
                Return Me.percentageField
            End Get
            Set
                ' Assigning the percentage does not raise percentageSpecified; both must be set
                ' for the value to be written.
                Me.percentageField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property percentageSpecified() As Boolean
            Get
                Return Me.percentageFieldSpecified
            End Get
            Set
                ' The serializer sets this to True for each entry whose percentage element it
                ' reads.
                Me.percentageFieldSpecified = value
            End Set
        End Property
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class WinLossReason
        Inherits Record

        ''' <summary>
        ''' A string; Nothing omits the name element.
        ''' </summary>
        Private nameField As String

        ''' <summary>
        ''' Value-type flag that is sent only under isInactiveFieldSpecified.
        ''' </summary>
        Private isInactiveField As Boolean

        Private isInactiveFieldSpecified As Boolean

        ''' <summary>
        ''' Written as an XML attribute, and omitted when Nothing.
        ''' </summary>
        Private internalIdField As String

        Private externalIdField As String

        '''<remarks/>
        Public Property name() As String
            Get
                Return Me.nameField
            End Get
            Set
                Me.nameField = value
            End Set
        End Property

        '''<remarks/>
        Public Property isInactive() As Boolean
            Get
                Return Me.isInactiveField
            End Get
            Set
                Me.isInactiveField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property isInactiveSpecified() As Boolean
            Get
                Return Me.isInactiveFieldSpecified
            End Get
            Set
                Me.isInactiveFieldSpecified = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property internalId() As String
            Get
                Return Me.internalIdField
            End Get
            Set
                Me.internalIdField = value
            End Set
        End Property

        '''<remarks/>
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

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class PriceLevel
        Inherits Record

        ''' <summary>
        ''' Nothing leaves the name element out.
        ''' </summary>
        Private nameField As String

        ''' <summary>
        ''' Double for the discountpct member, gated by discountpctFieldSpecified; no range check is
        ''' applied.
        ''' </summary>
        Private discountpctField As Double

        ''' <summary>
        ''' Example: discountpct = 10 with this flag True writes 10; leaving it False sends no
        ''' discountpct element at all.
        ''' </summary>
        Private discountpctFieldSpecified As Boolean

        ''' <summary>
        ''' A Boolean gated by its own flag. The class keeps the value and does nothing else with
        ''' it.
        ''' </summary>
        Private updateExistingPricesField As Boolean

        Private updateExistingPricesFieldSpecified As Boolean

        ''' <summary>
        ''' The online setting, sent only when isOnlineFieldSpecified is True.
        ''' </summary>
        Private isOnlineField As Boolean

        Private isOnlineFieldSpecified As Boolean

        Private isInactiveField As Boolean

        Private isInactiveFieldSpecified As Boolean

        ''' <summary>
        ''' Backs the internalId attribute of the price level element.
        ''' </summary>
        Private internalIdField As String

        Private externalIdField As String

        '''<remarks/>
        Public Property name() As String
            Get
                Return Me.nameField
            End Get
            Set
                Me.nameField = value
            End Set
        End Property

        '''<remarks/>
        Public Property discountpct() As Double
            Get
                Return Me.discountpctField
            End Get
            Set
                ' Stores the Double as given; discountpctSpecified must also be True for it to be
                ' sent.
                Me.discountpctField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property discountpctSpecified() As Boolean
            Get
                Return Me.discountpctFieldSpecified
            End Get
            Set
                Me.discountpctFieldSpecified = value
            End Set
        End Property

        '''<remarks/>
        Public Property updateExistingPrices() As Boolean
            Get
                Return Me.updateExistingPricesField
            End Get
            Set
                Me.updateExistingPricesField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property updateExistingPricesSpecified() As Boolean
            Get
                Return Me.updateExistingPricesFieldSpecified
            End Get
            Set
                Me.updateExistingPricesFieldSpecified = value
            End Set
        End Property

        '''<remarks/>
        Public Property isOnline() As Boolean
            Get
                Return Me.isOnlineField
            End Get
            Set
                Me.isOnlineField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property isOnlineSpecified() As Boolean
            Get
                Return Me.isOnlineFieldSpecified
            End Get
            Set
                Me.isOnlineFieldSpecified = value
            End Set
        End Property

        '''<remarks/>
        Public Property isInactive() As Boolean
            Get
                Return Me.isInactiveField
            End Get
            Set
                Me.isInactiveField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property isInactiveSpecified() As Boolean
            Get
                Return Me.isInactiveFieldSpecified
            End Get
            Set
                Me.isInactiveFieldSpecified = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property internalId() As String
            Get
                Return Me.internalIdField
            End Get
            Set
                Me.internalIdField = value
            End Set
        End Property

        '''<remarks/>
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

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class SalesRole
        Inherits Record

        ''' <summary>
        ''' A string; Nothing omits the name element.
        ''' </summary>
        Private nameField As String

        ''' <summary>
        ''' A string with no flag; Nothing omits the description element.
        ''' </summary>
        Private descriptionField As String

        ''' <summary>
        ''' The isSalesRep Boolean, sent only under isSalesRepFieldSpecified.
        ''' </summary>
        Private isSalesRepField As Boolean

        ''' <summary>
        ''' Starts False, so isSalesRep stays out of the XML until a caller raises this flag.
        ''' </summary>
        Private isSalesRepFieldSpecified As Boolean

        Private isInactiveField As Boolean

        Private isInactiveFieldSpecified As Boolean

        Private internalIdField As String

        Private externalIdField As String

        '''<remarks/>
        Public Property name() As String
            Get
                Return Me.nameField
            End Get
            Set
                Me.nameField = value
            End Set
        End Property

        '''<remarks/>
        Public Property description() As String
            Get
                Return Me.descriptionField
            End Get
            Set
                Me.descriptionField = value
            End Set
        End Property

        '''<remarks/>
        Public Property isSalesRep() As Boolean
            Get
                Return Me.isSalesRepField
            End Get
            Set
                ' Sets only the Boolean; isSalesRepSpecified controls whether it is transmitted.
                Me.isSalesRepField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property isSalesRepSpecified() As Boolean
            Get
                Return Me.isSalesRepFieldSpecified
            End Get
            Set
                Me.isSalesRepFieldSpecified = value
            End Set
        End Property

        '''<remarks/>
        Public Property isInactive() As Boolean
            Get
                Return Me.isInactiveField
            End Get
            Set
                Me.isInactiveField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property isInactiveSpecified() As Boolean
            Get
                Return Me.isInactiveFieldSpecified
            End Get
            Set
                Me.isInactiveFieldSpecified = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property internalId() As String
            Get
                Return Me.internalIdField
            End Get
            Set
                Me.internalIdField = value
            End Set
        End Property

        '''<remarks/>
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

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class CustomerCategory
        Inherits Record

        ''' <summary>
        ''' Nothing leaves the name element out.
        ''' </summary>
        Private nameField As String

        ''' <summary>
        ''' Sent only when isInactiveFieldSpecified is True, like the other optional Booleans.
        ''' </summary>
        Private isInactiveField As Boolean

        Private isInactiveFieldSpecified As Boolean

        ''' <summary>
        ''' Written as an attribute on the category element; Nothing omits it.
        ''' </summary>
        Private internalIdField As String

        Private externalIdField As String

        '''<remarks/>
        Public Property name() As String
            Get
                Return Me.nameField
            End Get
            Set
                Me.nameField = value
            End Set
        End Property

        '''<remarks/>
        Public Property isInactive() As Boolean
            Get
                Return Me.isInactiveField
            End Get
            Set
                Me.isInactiveField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property isInactiveSpecified() As Boolean
            Get
                Return Me.isInactiveFieldSpecified
            End Get
            Set
                Me.isInactiveFieldSpecified = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property internalId() As String
            Get
                Return Me.internalIdField
            End Get
            Set
                Me.internalIdField = value
            End Set
        End Property

        '''<remarks/>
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

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class ContactCategory
        Inherits Record

        ''' <summary>
        ''' Nothing leaves the name element out.
        ''' </summary>
        Private nameField As String

        ''' <summary>
        ''' Backs the property declared as [private]; the brackets let the Visual Basic keyword
        ''' serve as a member name, and the serializer names the element private.
        ''' </summary>
        Private privateField As Boolean

        ''' <summary>
        ''' Gates privateField; the serializer pairs it by name with the [private] property.
        ''' </summary>
        Private privateFieldSpecified As Boolean

        Private isInactiveField As Boolean

        Private isInactiveFieldSpecified As Boolean

        Private internalIdField As String

        Private externalIdField As String

        '''<remarks/>
        Public Property name() As String
            Get
                Return Me.nameField
            End Get
            Set
                Me.nameField = value
            End Set
        End Property

        '''<remarks/>
        Public Property [private]() As Boolean
            Get
                ' Callers outside the class must also write the name in brackets, as in
                ' category.[private], because Private is a keyword.
                Return Me.privateField
            End Get
            Set
                ' Stores the value only; privateSpecified must be True for it to be written.
                Me.privateField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property privateSpecified() As Boolean
            Get
                Return Me.privateFieldSpecified
            End Get
            Set
                ' XmlIgnore keeps this flag out of the XML while it still controls whether the
                ' private element is written.
                Me.privateFieldSpecified = value
            End Set
        End Property

        '''<remarks/>
        Public Property isInactive() As Boolean
            Get
                Return Me.isInactiveField
            End Get
            Set
                Me.isInactiveField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property isInactiveSpecified() As Boolean
            Get
                Return Me.isInactiveFieldSpecified
            End Get
            Set
                Me.isInactiveFieldSpecified = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property internalId() As String
            Get
                Return Me.internalIdField
            End Get
            Set
                Me.internalIdField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property externalId() As String
            Get
                Return Me.externalIdField
            End Get
            Set
                ' Stores the identifier as given; it is written as an externalId attribute when
                ' not Nothing.
                Me.externalIdField = value
            End Set
        End Property
    End Class

End Namespace
