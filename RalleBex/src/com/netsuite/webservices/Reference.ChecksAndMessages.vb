Namespace com.netsuite.webservices

    ''' <summary>
    ''' A line item of a check in the bank transactions namespace, read and written by
    ''' XmlSerializer. This class is generated from the service description, and regenerating it
    ''' replaces hand edits.
    ''' </summary>
    <System.SerializableAttribute(),
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:bank_2023_2.transactions.webservices.netsuite.com")>
    Public Class CheckItem

        ''' <summary>
        ''' Each property below that lacks XmlIgnore is written as a child element named after the
        ''' property, in the bank transactions namespace from the class attribute, because none sets
        ''' its own element name. Renaming a property therefore renames its XML element, and
        ''' responses that use the old name would no longer fill it.
        ''' </summary>
        Private itemField As RecordRef
        ''' <summary>
        ''' XmlSerializer writes elements in the order the properties are declared, so moving a
        ''' property within this class also moves its element in the request.
        ''' </summary>
        Private vendorNameField As String
        ''' <summary>
        ''' Value-type members such as line cannot be Nothing, so each is paired with a Specified
        ''' flag that says whether it exists in the XML.
        ''' </summary>
        Private lineField As Long
        ''' <summary>
        ''' On reading, the serializer sets this flag True for each line element it finds. When the
        ''' element is absent, line stays 0 and the flag stays False, so test the flag rather than
        ''' treat 0 as a real line.
        ''' </summary>
        Private lineFieldSpecified As Boolean
        ''' <summary>
        ''' quantity is written with invariant number formatting, so a quantity of 2.5 goes out as
        ''' 2.5 even when the current culture would print 2,5.
        ''' </summary>
        Private quantityField As Double
        Private quantityFieldSpecified As Boolean
        Private unitsField As RecordRef
        ''' <summary>
        ''' inventoryDetail is written as one child element that nests the members of
        ''' InventoryDetail, so that type's own rules decide what appears inside it.
        ''' </summary>
        Private inventoryDetailField As InventoryDetail
        Private descriptionField As String
        ''' <summary>
        ''' binNumbers and serialNumbers are each a single string, so the caller must join several
        ''' numbers into one value before setting it. This class neither splits nor checks them.
        ''' </summary>
        Private binNumbersField As String
        Private serialNumbersField As String
        ''' <summary>
        ''' expirationDate is written as an XML dateTime whose zone part follows the Kind of the
        ''' Date: Utc adds Z, Local adds the machine's offset, and Unspecified adds none.
        ''' </summary>
        Private expirationDateField As Date
        Private expirationDateFieldSpecified As Boolean
        ''' <summary>
        ''' Because rate is text, the caller must format numbers; a value built under a
        ''' comma-decimal culture, such as 12,50, is sent exactly as given and not converted.
        ''' </summary>
        Private rateField As String
        Private taxCodeField As RecordRef
        ''' <summary>
        ''' amount, grossAmt and tax1Amt are independent fields with no code linking them, so
        ''' setting one never recalculates the others.
        ''' </summary>
        Private amountField As Double
        Private amountFieldSpecified As Boolean
        ''' <summary>
        ''' With options left Nothing no options element is written, while an empty array still
        ''' writes an empty options wrapper that holds no customField children.
        ''' </summary>
        Private optionsField() As CustomFieldRef
        Private taxRate1Field As Double
        Private taxRate1FieldSpecified As Boolean
        Private taxRate2Field As Double
        Private taxRate2FieldSpecified As Boolean
        ''' <summary>
        ''' department, class, location and customer are separate references with no checks between
        ''' them, so any combination of them, including none, can be sent.
        ''' </summary>
        Private departmentField As RecordRef
        Private grossAmtField As Double
        Private grossAmtFieldSpecified As Boolean
        Private classField As RecordRef
        Private tax1AmtField As Double
        Private tax1AmtFieldSpecified As Boolean
        Private locationField As RecordRef
        Private customerField As RecordRef
        ''' <summary>
        ''' isBillable starts False like any Boolean, so after a read its False means something only
        ''' when isBillableSpecified is True.
        ''' </summary>
        Private isBillableField As Boolean
        Private isBillableFieldSpecified As Boolean
        ''' <summary>
        ''' landedCost holds a single nested LandedCost object, which is separate from the array of
        ''' LandedCostSummary entries that CheckLandedCostList carries.
        ''' </summary>
        Private landedCostField As LandedCost
        Private customFieldListField() As CustomFieldRef

        Public Property item() As RecordRef
            Get
                ' Every class here is marked DebuggerStepThrough, so stepping into one of these
                ' getters or setters in the debugger passes over it and returns to the caller.
                Return Me.itemField
            End Get
            Set
                Me.itemField = Value
            End Set
        End Property

        Public Property vendorName() As String
            Get
                Return Me.vendorNameField
            End Get
            Set
                Me.vendorNameField = Value
            End Set
        End Property

        Public Property line() As Long
            Get
                Return Me.lineField
            End Get
            Set
                ' The setter stores only the number and leaves lineSpecified as it was, so a
                ' caller that sets line must also set the flag for the value to be sent.
                Me.lineField = Value
            End Set
        End Property

        ''' <summary>
        ''' XmlIgnore keeps the flag itself out of the XML. The serializer reads it to decide
        ''' whether line is written, so line = 3 with lineSpecified False sends no line at all.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>
        Public Property lineSpecified() As Boolean
            Get
                Return Me.lineFieldSpecified
            End Get
            Set
                Me.lineFieldSpecified = Value
            End Set
        End Property

        Public Property quantity() As Double
            Get
                Return Me.quantityField
            End Get
            Set
                ' quantity and quantitySpecified are independent, so clearing the flag later
                ' removes quantity from the next request without changing the stored number.
                Me.quantityField = Value
            End Set
        End Property

        ''' <summary>
        ''' The same rule applies to quantity. A quantity of 0 is sent only when this flag is True,
        ''' which keeps zero and absent distinct.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>
        Public Property quantitySpecified() As Boolean
            Get
                Return Me.quantityFieldSpecified
            End Get
            Set
                Me.quantityFieldSpecified = Value
            End Set
        End Property

        ''' <summary>
        ''' units is a reference like the other RecordRef members here, and the class never checks
        ''' it against item, so any pairing of item and units is up to the caller.
        ''' </summary>
        Public Property units() As RecordRef
            Get
                Return Me.unitsField
            End Get
            Set
                Me.unitsField = Value
            End Set
        End Property

        Public Property inventoryDetail() As InventoryDetail
            Get
                Return Me.inventoryDetailField
            End Get
            Set
                Me.inventoryDetailField = Value
            End Set
        End Property

        ''' <summary>
        ''' Reference and string members have no Specified flag. They are omitted when Nothing and
        ''' written otherwise, even when empty.
        ''' </summary>
        Public Property description() As String
            Get
                Return Me.descriptionField
            End Get
            Set
                Me.descriptionField = Value
            End Set
        End Property

        Public Property binNumbers() As String
            Get
                Return Me.binNumbersField
            End Get
            Set
                Me.binNumbersField = Value
            End Set
        End Property

        Public Property serialNumbers() As String
            Get
                Return Me.serialNumbersField
            End Get
            Set
                Me.serialNumbersField = Value
            End Set
        End Property

        ''' <summary>
        ''' Until a date is assigned this returns Date's default value; after a read,
        ''' expirationDateSpecified tells whether the date actually came from the XML.
        ''' </summary>
        Public Property expirationDate() As Date
            Get
                Return Me.expirationDateField
            End Get
            Set
                Me.expirationDateField = Value
            End Set
        End Property

        ''' <summary>
        ''' Date cannot be Nothing, so setting this True without a date sends the type's default
        ''' value.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>
        Public Property expirationDateSpecified() As Boolean
            Get
                Return Me.expirationDateFieldSpecified
            End Get
            Set
                Me.expirationDateFieldSpecified = Value
            End Set
        End Property

        ''' <summary>
        ''' rate is typed as String, not Double, so it has no Specified flag and goes out as text.
        ''' </summary>
        Public Property rate() As String
            Get
                Return Me.rateField
            End Get
            Set
                Me.rateField = Value
            End Set
        End Property

        Public Property taxCode() As RecordRef
            Get
                Return Me.taxCodeField
            End Get
            Set
                Me.taxCodeField = Value
            End Set
        End Property

        Public Property amount() As Double
            Get
                Return Me.amountField
            End Get
            Set
                ' A Double has no Nothing, so the setter cannot express absence. To remove an
                ' amount from a later request, clear amountSpecified instead of assigning 0.
                Me.amountField = Value
            End Set
        End Property

        ''' <summary>
        ''' GetCheckPaySplitItems sets this True. If it stays False, any amount set is dropped from
        ''' the request.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>
        Public Property amountSpecified() As Boolean
            Get
                Return Me.amountFieldSpecified
            End Get
            Set
                Me.amountFieldSpecified = Value
            End Set
        End Property

        ''' <summary>
        ''' Each array entry is written as a customField element in the core platform namespace.
        ''' IsNullable False means Nothing entries are skipped rather than written as nil.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayItemAttribute("customField", [Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com", IsNullable:=False)>
        Public Property options() As CustomFieldRef()
            Get
                Return Me.optionsField
            End Get
            Set
                ' Entries left Nothing are passed over, so an array of three CustomFieldRef
                ' entries with one Nothing writes two customField elements inside options.
                Me.optionsField = Value
            End Set
        End Property

        Public Property taxRate1() As Double
            Get
                Return Me.taxRate1Field
            End Get
            Set
                Me.taxRate1Field = Value
            End Set
        End Property

        ''' <summary>
        ''' Both tax rates follow the Specified rule, so a rate of 0 is sent only when its flag is
        ''' True.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>
        Public Property taxRate1Specified() As Boolean
            Get
                Return Me.taxRate1FieldSpecified
            End Get
            Set
                Me.taxRate1FieldSpecified = Value
            End Set
        End Property

        Public Property taxRate2() As Double
            Get
                Return Me.taxRate2Field
            End Get
            Set
                Me.taxRate2Field = Value
            End Set
        End Property

        ''' <summary>
        ''' Each tax rate has its own flag, so setting only taxRate1Specified sends taxRate1 alone
        ''' even when taxRate2 holds a nonzero value.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>
        Public Property taxRate2Specified() As Boolean
            Get
                Return Me.taxRate2FieldSpecified
            End Get
            Set
                Me.taxRate2FieldSpecified = Value
            End Set
        End Property

        Public Property department() As RecordRef
            Get
                Return Me.departmentField
            End Get
            Set
                Me.departmentField = Value
            End Set
        End Property

        Public Property grossAmt() As Double
            Get
                Return Me.grossAmtField
            End Get
            Set
                Me.grossAmtField = Value
            End Set
        End Property

        ''' <summary>
        ''' When a response contains grossAmt the serializer sets this flag True, which lets a
        ''' caller tell a gross amount of 0 from one that was never returned.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>
        Public Property grossAmtSpecified() As Boolean
            Get
                Return Me.grossAmtFieldSpecified
            End Get
            Set
                Me.grossAmtFieldSpecified = Value
            End Set
        End Property

        ''' <summary>
        ''' The brackets are needed because class is a VB keyword. The XML element name stays
        ''' "class".
        ''' </summary>
        Public Property [class]() As RecordRef
            Get
                Return Me.classField
            End Get
            Set
                Me.classField = Value
            End Set
        End Property

        Public Property tax1Amt() As Double
            Get
                Return Me.tax1AmtField
            End Get
            Set
                Me.tax1AmtField = Value
            End Set
        End Property

        ''' <summary>
        ''' tax1Amt pairs with its flag in the same way: with tax1AmtSpecified False the element is
        ''' missing from the request, even when tax1Amt holds a computed value.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>
        Public Property tax1AmtSpecified() As Boolean
            Get
                Return Me.tax1AmtFieldSpecified
            End Get
            Set
                Me.tax1AmtFieldSpecified = Value
            End Set
        End Property

        Public Property location() As RecordRef
            Get
                Return Me.locationField
            End Get
            Set
                Me.locationField = Value
            End Set
        End Property

        Public Property customer() As RecordRef
            Get
                Return Me.customerField
            End Get
            Set
                Me.customerField = Value
            End Set
        End Property

        ''' <summary>
        ''' Booleans are written as the text true or false, so isBillable = False with its flag set
        ''' produces an isBillable element containing false.
        ''' </summary>
        Public Property isBillable() As Boolean
            Get
                Return Me.isBillableField
            End Get
            Set
                Me.isBillableField = Value
            End Set
        End Property

        ''' <summary>
        ''' Without this flag neither True nor False is sent for isBillable.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>
        Public Property isBillableSpecified() As Boolean
            Get
                Return Me.isBillableFieldSpecified
            End Get
            Set
                Me.isBillableFieldSpecified = Value
            End Set
        End Property

        ''' <summary>
        ''' The setter accepts Nothing, which removes the landedCost element from the next request.
        ''' </summary>
        Public Property landedCost() As LandedCost
            Get
                Return Me.landedCostField
            End Get
            Set
                Me.landedCostField = Value
            End Set
        End Property

        ''' <summary>
        ''' Same element naming and null handling as options.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayItemAttribute("customField", [Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com", IsNullable:=False)>
        Public Property customFieldList() As CustomFieldRef()
            Get
                ' After a read this holds one CustomFieldRef per customField element found, in
                ' document order. With no customFieldList element present it stays Nothing.
                Return Me.customFieldListField
            End Get
            Set
                Me.customFieldListField = Value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Wrapper for the landed cost summaries of a check.
    ''' </summary>
    <System.SerializableAttribute(),
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:bank_2023_2.transactions.webservices.netsuite.com")>
    Public Class CheckLandedCostList

        ''' <summary>
        ''' Because landedCost uses XmlElement and not an array wrapper, Nothing and an empty array
        ''' serialize alike, and no landedCost elements appear at all.
        ''' </summary>
        Private landedCostField() As LandedCostSummary
        Private replaceAllField As Boolean

        ''' <summary>
        ''' The constructor and DefaultValue(True) agree. The serializer omits replaceAll while it
        ''' is True and writes replaceAll="false" only when cleared.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            ' Without this assignment a new list would start False. That differs from the declared
            ' default, so every new list would be written with replaceAll="false". On reading, an
            ' absent attribute leaves this True because the serializer assigns only the attributes
            ' that are present.
            Me.replaceAllField = True
        End Sub

        ''' <summary>
        ''' Each summary is a repeated landedCost element directly inside this list, with no extra
        ''' wrapper element.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("landedCost")>
        Public Property landedCost() As LandedCostSummary()
            Get
                ' After a read, each landedCost element found becomes one LandedCostSummary entry,
                ' kept in document order.
                Return Me.landedCostField
            End Get
            Set
                Me.landedCostField = Value
            End Set
        End Property

        ''' <summary>
        ''' replaceAll is written as an attribute on the list element itself, not as a child
        ''' element, and as a Boolean its text is true or false.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute(),
         System.ComponentModel.DefaultValueAttribute(True)>
        Public Property replaceAll() As Boolean
            Get
                Return Me.replaceAllField
            End Get
            Set
                Me.replaceAllField = Value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' A communication message record. The members it inherits from Record are serialized along
    ''' with those declared here.
    ''' </summary>
    <System.SerializableAttribute(),
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:communication_2023_2.general.webservices.netsuite.com")>
    Public Class Message
        Inherits Record

        ''' <summary>
        ''' XmlSerializer writes the members inherited from Record before the ones declared here, so
        ''' Message's own elements follow the base members in the output.
        ''' </summary>
        Private authorField As RecordRef
        ''' <summary>
        ''' authorEmail and recipientEmail are plain strings stored next to the author and recipient
        ''' references, and nothing here keeps the text and the reference consistent with each
        ''' other.
        ''' </summary>
        Private authorEmailField As String
        Private recipientField As RecordRef
        Private recipientEmailField As String
        ''' <summary>
        ''' cc and bcc are single strings, so the caller must combine several addresses into one
        ''' value. The class neither splits nor checks what it holds.
        ''' </summary>
        Private ccField As String
        Private bccField As String
        ''' <summary>
        ''' messageDate is written as an XML dateTime, so the Kind of the assigned Date decides
        ''' whether a Z, a local offset or no zone is appended.
        ''' </summary>
        Private messageDateField As Date
        Private messageDateFieldSpecified As Boolean
        Private recordNameField As String
        Private recordTypeNameField As String
        Private subjectField As String
        Private messageField As String
        ''' <summary>
        ''' emailed, compressAttachments and incoming are Booleans, and each is paired with its own
        ''' Specified flag, so a False is sent only when that property's flag is True.
        ''' </summary>
        Private emailedField As Boolean
        Private emailedFieldSpecified As Boolean
        Private activityField As RecordRef
        Private compressAttachmentsField As Boolean
        Private compressAttachmentsFieldSpecified As Boolean
        Private incomingField As Boolean
        Private incomingFieldSpecified As Boolean
        ''' <summary>
        ''' lastModifiedDate has its own flag. After a read, a False flag means the value is only
        ''' Date's default and not a real timestamp.
        ''' </summary>
        Private lastModifiedDateField As Date
        Private lastModifiedDateFieldSpecified As Boolean
        Private transactionField As RecordRef
        ''' <summary>
        ''' mediaItemList is a nested MessageMediaItemList whose constructor sets replaceAll True,
        ''' so a list created in code carries that default without any further assignment.
        ''' </summary>
        Private mediaItemListField As MessageMediaItemList
        ''' <summary>
        ''' dateTime is plain text, unlike messageDate, so no date conversion or Specified flag
        ''' applies to it.
        ''' </summary>
        Private dateTimeField As String
        ''' <summary>
        ''' internalIdField and externalIdField are strings, so an identifier is sent exactly as
        ''' set. An empty string still produces an attribute with no text.
        ''' </summary>
        Private internalIdField As String
        Private externalIdField As String

        Public Property author() As RecordRef
            Get
                Return Me.authorField
            End Get
            Set
                Me.authorField = Value
            End Set
        End Property

        Public Property authorEmail() As String
            Get
                Return Me.authorEmailField
            End Get
            Set
                Me.authorEmailField = Value
            End Set
        End Property

        Public Property recipient() As RecordRef
            Get
                Return Me.recipientField
            End Get
            Set
                Me.recipientField = Value
            End Set
        End Property

        Public Property recipientEmail() As String
            Get
                Return Me.recipientEmailField
            End Get
            Set
                Me.recipientEmailField = Value
            End Set
        End Property

        Public Property cc() As String
            Get
                Return Me.ccField
            End Get
            Set
                Me.ccField = Value
            End Set
        End Property

        Public Property bcc() As String
            Get
                Return Me.bccField
            End Get
            Set
                Me.bccField = Value
            End Set
        End Property

        Public Property messageDate() As Date
            Get
                Return Me.messageDateField
            End Get
            Set
                Me.messageDateField = Value
            End Set
        End Property

        ''' <summary>
        ''' Setting messageDate alone leaves messageDateSpecified False, so the date is dropped from
        ''' the request until both are set.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>
        Public Property messageDateSpecified() As Boolean
            Get
                Return Me.messageDateFieldSpecified
            End Get
            Set
                Me.messageDateFieldSpecified = Value
            End Set
        End Property

        Public Property recordName() As String
            Get
                Return Me.recordNameField
            End Get
            Set
                Me.recordNameField = Value
            End Set
        End Property

        Public Property recordTypeName() As String
            Get
                Return Me.recordTypeNameField
            End Get
            Set
                Me.recordTypeNameField = Value
            End Set
        End Property

        Public Property subject() As String
            Get
                Return Me.subjectField
            End Get
            Set
                Me.subjectField = Value
            End Set
        End Property

        ''' <summary>
        ''' subject and message are stored as given. The serializer escapes characters such as &lt;
        ''' and &amp; on output, so callers should pass raw text and not text that is already
        ''' escaped.
        ''' </summary>
        Public Property message() As String
            Get
                Return Me.messageField
            End Get
            Set
                Me.messageField = Value
            End Set
        End Property

        Public Property emailed() As Boolean
            Get
                Return Me.emailedField
            End Get
            Set
                Me.emailedField = Value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnoreAttribute()>
        Public Property emailedSpecified() As Boolean
            Get
                Return Me.emailedFieldSpecified
            End Get
            Set
                Me.emailedFieldSpecified = Value
            End Set
        End Property

        Public Property activity() As RecordRef
            Get
                Return Me.activityField
            End Get
            Set
                Me.activityField = Value
            End Set
        End Property

        Public Property compressAttachments() As Boolean
            Get
                Return Me.compressAttachmentsField
            End Get
            Set
                Me.compressAttachmentsField = Value
            End Set
        End Property

        ''' <summary>
        ''' compressAttachments is sent only when this flag is True, so assigning True to
        ''' compressAttachments alone has no effect on the request.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>
        Public Property compressAttachmentsSpecified() As Boolean
            Get
                Return Me.compressAttachmentsFieldSpecified
            End Get
            Set
                Me.compressAttachmentsFieldSpecified = Value
            End Set
        End Property

        Public Property incoming() As Boolean
            Get
                Return Me.incomingField
            End Get
            Set
                Me.incomingField = Value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnoreAttribute()>
        Public Property incomingSpecified() As Boolean
            Get
                Return Me.incomingFieldSpecified
            End Get
            Set
                Me.incomingFieldSpecified = Value
            End Set
        End Property

        Public Property lastModifiedDate() As Date
            Get
                Return Me.lastModifiedDateField
            End Get
            Set
                Me.lastModifiedDateField = Value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnoreAttribute()>
        Public Property lastModifiedDateSpecified() As Boolean
            Get
                Return Me.lastModifiedDateFieldSpecified
            End Get
            Set
                Me.lastModifiedDateFieldSpecified = Value
            End Set
        End Property

        ''' <summary>
        ''' transaction, activity, author and recipient are all RecordRef references, and the class
        ''' keeps them side by side without checking how they relate.
        ''' </summary>
        Public Property transaction() As RecordRef
            Get
                Return Me.transactionField
            End Get
            Set
                Me.transactionField = Value
            End Set
        End Property

        Public Property mediaItemList() As MessageMediaItemList
            Get
                Return Me.mediaItemListField
            End Get
            Set
                Me.mediaItemListField = Value
            End Set
        End Property

        ''' <summary>
        ''' dateTime is returned and stored unchanged, so any conversion to a Date, including its
        ''' format and zone, is left to the caller.
        ''' </summary>
        Public Property dateTime() As String
            Get
                Return Me.dateTimeField
            End Get
            Set
                Me.dateTimeField = Value
            End Set
        End Property

        ''' <summary>
        ''' internalId and externalId are written as attributes on the record element, not as child
        ''' elements. They are omitted when Nothing.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>
        Public Property internalId() As String
            Get
                Return Me.internalIdField
            End Get
            Set
                Me.internalIdField = Value
            End Set
        End Property

        <System.Xml.Serialization.XmlAttributeAttribute()>
        Public Property externalId() As String
            Get
                Return Me.externalIdField
            End Get
            Set
                Me.externalIdField = Value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Media attached to a message. replaceAll follows the same default-True rule as the landed
    ''' cost list.
    ''' </summary>
    <System.SerializableAttribute(),
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:communication_2023_2.general.webservices.netsuite.com")>
    Public Class MessageMediaItemList

        ''' <summary>
        ''' mediaItem uses XmlElement, so the File entries sit directly inside the list element.
        ''' Nothing and an empty array both write no mediaItem elements.
        ''' </summary>
        Private mediaItemField() As File
        Private replaceAllField As Boolean

        Public Sub New()
            MyBase.New()
            ' Deserialization also runs this constructor first, so a list read from XML without a
            ' replaceAll attribute keeps True.
            Me.replaceAllField = True
        End Sub

        ''' <summary>
        ''' Each File in the array becomes one mediaItem element.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("mediaItem")>
        Public Property mediaItem() As File()
            Get
                Return Me.mediaItemField
            End Get
            Set
                Me.mediaItemField = Value
            End Set
        End Property

        ''' <summary>
        ''' Keeping DefaultValue(True) in step with the constructor is what lets the attribute be
        ''' left out for new lists. Changing only one of them would make every new list write
        ''' replaceAll="false" or mark True as non-default.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute(),
         System.ComponentModel.DefaultValueAttribute(True)>
        Public Property replaceAll() As Boolean
            Get
                Return Me.replaceAllField
            End Get
            Set
                Me.replaceAllField = Value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Site categories of a file cabinet file, with the same default-True replaceAll rule.
    ''' </summary>
    <System.SerializableAttribute(),
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:filecabinet_2023_2.documents.webservices.netsuite.com")>
    Public Class FileSiteCategoryList

        ''' <summary>
        ''' siteCategory entries are written as repeated siteCategory elements with no wrapper, in
        ''' the order they appear in the array.
        ''' </summary>
        Private siteCategoryField() As FileSiteCategory
        Private replaceAllField As Boolean

        Public Sub New()
            MyBase.New()
            ' Starting True here matches DefaultValue(True) below, so only an explicit False
            ' produces a replaceAll attribute in the XML.
            Me.replaceAllField = True
        End Sub

        <System.Xml.Serialization.XmlElementAttribute("siteCategory")>
        Public Property siteCategory() As FileSiteCategory()
            Get
                Return Me.siteCategoryField
            End Get
            Set
                Me.siteCategoryField = Value
            End Set
        End Property

        ''' <summary>
        ''' replaceAll is an attribute on the list element, not a child element, so it never mixes
        ''' with the siteCategory children.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute(),
         System.ComponentModel.DefaultValueAttribute(True)>
        Public Property replaceAll() As Boolean
            Get
                Return Me.replaceAllField
            End Get
            Set
                Me.replaceAllField = Value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' One site category entry. Only isDefault is a value type, so only it carries a Specified
    ''' flag.
    ''' </summary>
    <System.SerializableAttribute(),
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:filecabinet_2023_2.documents.webservices.netsuite.com")>
    Public Class FileSiteCategory

        ''' <summary>
        ''' isDefault is sent only when isDefaultSpecified is True. On reading, that flag is set
        ''' True whenever an isDefault element is present.
        ''' </summary>
        Private isDefaultField As Boolean
        Private isDefaultFieldSpecified As Boolean
        Private categoryField As RecordRef
        Private categoryDescriptionField As String
        Private websiteField As RecordRef

        ''' <summary>
        ''' Example: isDefault = True with isDefaultSpecified False writes no isDefault element, so
        ''' the True never reaches the request.
        ''' </summary>
        Public Property isDefault() As Boolean
            Get
                Return Me.isDefaultField
            End Get
            Set
                Me.isDefaultField = Value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnoreAttribute()>
        Public Property isDefaultSpecified() As Boolean
            Get
                Return Me.isDefaultFieldSpecified
            End Get
            Set
                Me.isDefaultFieldSpecified = Value
            End Set
        End Property

        ''' <summary>
        ''' category and website are references, and categoryDescription is separate text. No code
        ''' here keeps the description in line with the category.
        ''' </summary>
        Public Property category() As RecordRef
            Get
                Return Me.categoryField
            End Get
            Set
                Me.categoryField = Value
            End Set
        End Property

        Public Property categoryDescription() As String
            Get
                Return Me.categoryDescriptionField
            End Get
            Set
                Me.categoryDescriptionField = Value
            End Set
        End Property

        Public Property website() As RecordRef
            Get
                Return Me.websiteField
            End Get
            Set
                Me.websiteField = Value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' A note record in the communication namespace. Like Message, it inherits the members of
    ''' Record.
    ''' </summary>
    <System.SerializableAttribute(),
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:communication_2023_2.general.webservices.netsuite.com")>
    Public Class Note
        Inherits Record

        ''' <summary>
        ''' Note's own elements are in the communication namespace set on the class, and they follow
        ''' the members inherited from Record in the output.
        ''' </summary>
        Private titleField As String
        Private noteTypeField As RecordRef
        ''' <summary>
        ''' NoteDirection values are written as text names rather than numbers, so the enum's member
        ''' names, or any XmlEnum names on them, decide what is sent.
        ''' </summary>
        Private directionField As NoteDirection
        Private directionFieldSpecified As Boolean
        ''' <summary>
        ''' noteDate and lastModifiedDate each have their own flag, and their zone text follows each
        ''' value's Kind, as with any dateTime element here.
        ''' </summary>
        Private noteDateField As Date
        Private noteDateFieldSpecified As Boolean
        ''' <summary>
        ''' note is plain text, and the serializer escapes characters such as &lt; and &amp; on
        ''' output, so pass raw text.
        ''' </summary>
        Private noteField As String
        Private lastModifiedDateField As Date
        Private lastModifiedDateFieldSpecified As Boolean
        ''' <summary>
        ''' The RecordRef members from activity through customForm are independent references. Each
        ''' is written only when set, and no code here requires any of them.
        ''' </summary>
        Private activityField As RecordRef
        Private authorField As RecordRef
        Private entityField As RecordRef
        Private folderField As RecordRef
        Private itemField As RecordRef
        Private mediaField As RecordRef
        Private recordField As RecordRef
        Private recordTypeField As RecordRef
        Private topicField As RecordRef
        Private transactionField As RecordRef
        Private customFormField As RecordRef
        ''' <summary>
        ''' An empty array writes an empty customFieldList wrapper; leave it Nothing to send no
        ''' element at all.
        ''' </summary>
        Private customFieldListField() As CustomFieldRef
        Private internalIdField As String
        Private externalIdField As String

        Public Property title() As String
            Get
                Return Me.titleField
            End Get
            Set
                Me.titleField = Value
            End Set
        End Property

        Public Property noteType() As RecordRef
            Get
                Return Me.noteTypeField
            End Get
            Set
                Me.noteTypeField = Value
            End Set
        End Property

        ''' <summary>
        ''' NoteDirection is an enum and so a value type. Its default value is sent only when
        ''' directionSpecified is True.
        ''' </summary>
        Public Property direction() As NoteDirection
            Get
                Return Me.directionField
            End Get
            Set
                Me.directionField = Value
            End Set
        End Property

        ''' <summary>
        ''' After a read, a False flag means direction holds the enum's default member and not a
        ''' value taken from the XML.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>
        Public Property directionSpecified() As Boolean
            Get
                Return Me.directionFieldSpecified
            End Get
            Set
                Me.directionFieldSpecified = Value
            End Set
        End Property

        Public Property noteDate() As Date
            Get
                Return Me.noteDateField
            End Get
            Set
                Me.noteDateField = Value
            End Set
        End Property

        ''' <summary>
        ''' Clearing this flag drops noteDate from the next request but keeps the stored date, so
        ''' setting the flag True again sends the same value.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>
        Public Property noteDateSpecified() As Boolean
            Get
                Return Me.noteDateFieldSpecified
            End Get
            Set
                Me.noteDateFieldSpecified = Value
            End Set
        End Property

        Public Property note() As String
            Get
                Return Me.noteField
            End Get
            Set
                Me.noteField = Value
            End Set
        End Property

        Public Property lastModifiedDate() As Date
            Get
                Return Me.lastModifiedDateField
            End Get
            Set
                Me.lastModifiedDateField = Value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnoreAttribute()>
        Public Property lastModifiedDateSpecified() As Boolean
            Get
                Return Me.lastModifiedDateFieldSpecified
            End Get
            Set
                Me.lastModifiedDateFieldSpecified = Value
            End Set
        End Property

        Public Property activity() As RecordRef
            Get
                Return Me.activityField
            End Get
            Set
                Me.activityField = Value
            End Set
        End Property

        Public Property author() As RecordRef
            Get
                Return Me.authorField
            End Get
            Set
                Me.authorField = Value
            End Set
        End Property

        Public Property entity() As RecordRef
            Get
                Return Me.entityField
            End Get
            Set
                Me.entityField = Value
            End Set
        End Property

        Public Property folder() As RecordRef
            Get
                Return Me.folderField
            End Get
            Set
                Me.folderField = Value
            End Set
        End Property

        Public Property item() As RecordRef
            Get
                Return Me.itemField
            End Get
            Set
                Me.itemField = Value
            End Set
        End Property

        Public Property media() As RecordRef
            Get
                Return Me.mediaField
            End Get
            Set
                Me.mediaField = Value
            End Set
        End Property

        Public Property record() As RecordRef
            Get
                Return Me.recordField
            End Get
            Set
                Me.recordField = Value
            End Set
        End Property

        Public Property recordType() As RecordRef
            Get
                Return Me.recordTypeField
            End Get
            Set
                Me.recordTypeField = Value
            End Set
        End Property

        Public Property topic() As RecordRef
            Get
                Return Me.topicField
            End Get
            Set
                Me.topicField = Value
            End Set
        End Property

        Public Property transaction() As RecordRef
            Get
                Return Me.transactionField
            End Get
            Set
                Me.transactionField = Value
            End Set
        End Property

        Public Property customForm() As RecordRef
            Get
                Return Me.customFormField
            End Get
            Set
                Me.customFormField = Value
            End Set
        End Property

        ''' <summary>
        ''' Items are written as customField elements in the core platform namespace, while the
        ''' customFieldList wrapper stays in this class's namespace.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayItemAttribute("customField", [Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com", IsNullable:=False)>
        Public Property customFieldList() As CustomFieldRef()
            Get
                Return Me.customFieldListField
            End Get
            Set
                Me.customFieldListField = Value
            End Set
        End Property

        ''' <summary>
        ''' As on Message, the identifiers are attributes and are omitted when Nothing.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>
        Public Property internalId() As String
            Get
                Return Me.internalIdField
            End Get
            Set
                Me.internalIdField = Value
            End Set
        End Property

        ''' <summary>
        ''' externalId and internalId are set independently, so the Note element may carry both
        ''' attributes, one of them or neither.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>
        Public Property externalId() As String
            Get
                Return Me.externalIdField
            End Get
            Set
                Me.externalIdField = Value
            End Set
        End Property
    End Class

End Namespace
