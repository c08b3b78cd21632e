' Generated XmlSerializer bindings for marketing and campaign list records: each class maps
' one-to-one onto an XML type in the urn:marketing_2023_2 lists namespace, and holds only private
' backing fields with pass-through properties and no logic of its own. Record classes derive from
' Record and carry internalId and externalId as XML attributes. They reach nested data through
' RecordRef members or through the *List wrapper classes, which hold a repeated element array and
' a replaceAll attribute. Optional value-type members are paired with an XmlIgnore'd *Specified
' flag, which decides whether the member is written at all.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace com.netsuite.webservices

    ''' <summary>
    ''' XmlTypeAttribute binds this type, and by default its member elements, to the marketing lists
    ''' namespace, so incoming elements in any other namespace are not matched to these properties.
    ''' DebuggerStepThrough makes the debugger step over the trivial accessors.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:marketing_2023_2.lists.webservices.netsuite.com")>  _
    Public Class PromotionCodeCurrency

        ''' <summary>
        ''' A reference-typed member: while it is Nothing, XmlSerializer writes no currency element
        ''' at all.
        ''' </summary>
        Private currencyField As RecordRef

        ''' <summary>
        ''' A Double cannot be Nothing, so this field alone cannot say whether the amount was
        ''' supplied; the flag below carries that.
        ''' </summary>
        Private minimumOrderAmountField As Double

        ''' <summary>
        ''' Backing store for minimumOrderAmountSpecified; it starts False, so a new instance sends
        ''' no minimum amount.
        ''' </summary>
        Private minimumOrderAmountFieldSpecified As Boolean

        Public Property currency() As RecordRef
            Get
                Return Me.currencyField
            End Get
            Set
                Me.currencyField = value
            End Set
        End Property

        ''' <summary>
        ''' Assigning a value here does not raise the flag: with minimumOrderAmount = 50 and
        ''' minimumOrderAmountSpecified still False, the serializer emits no element, and the 50 is
        ''' lost on the wire.
        ''' </summary>
        Public Property minimumOrderAmount() As Double
            Get
                Return Me.minimumOrderAmountField
            End Get
            Set
                Me.minimumOrderAmountField = value
            End Set
        End Property

        ''' <summary>
        ''' XmlIgnore keeps the flag itself out of the XML. XmlSerializer recognises the
        ''' &lt;member&gt;Specified naming and consults it when writing, and sets it to True when
        ''' reading if the element was present.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property minimumOrderAmountSpecified() As Boolean
            Get
                Return Me.minimumOrderAmountFieldSpecified
            End Get
            Set
                Me.minimumOrderAmountFieldSpecified = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Wraps a repeated set of PromotionCodeItems together with a replaceAll attribute, so one list
    ''' value can be sent as a single member.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:marketing_2023_2.lists.webservices.netsuite.com")>  _
    Public Class PromotionCodeItemsList

        ''' <summary>
        ''' Array backing field; Nothing and a zero-length array both result in no items elements
        ''' being written.
        ''' </summary>
        Private itemsField() As PromotionCodeItems

        Private replaceAllField As Boolean

        ''' <summary>
        ''' XmlElementAttribute on an array flattens it: each entry becomes a sibling &lt;items&gt;
        ''' element directly inside the list element, with no extra wrapper. For example, three
        ''' entries give three consecutive items elements.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("items")>  _
        Public Property items() As PromotionCodeItems()
            Get
                Return Me.itemsField
            End Get
            Set
                Me.itemsField = value
            End Set
        End Property

        ''' <summary>
        ''' Written as an XML attribute, not an element. Because DefaultValue is True, XmlSerializer
        ''' writes the attribute only when the value differs, so replaceAll="false" appears on the
        ''' wire and True produces nothing.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute(),  _
         System.ComponentModel.DefaultValueAttribute(true)>  _
        Public Property replaceAll() As Boolean
            Get
                Return Me.replaceAllField
            End Get
            Set
                Me.replaceAllField = value
            End Set
        End Property

        ''' <summary>
        ''' The constructor sets the field to True so the object agrees with DefaultValue(true).
        ''' Without this the Boolean would start False, and every new list would be sent with
        ''' replaceAll="false".
        ''' </summary>
        Public Sub New()
            MyBase.New
            ' XmlSerializer also builds instances through this constructor, so a received list
            ' with no replaceAll attribute reads back as True.
            Me.replaceAllField = true
        End Sub
    End Class

    ''' <summary>
    ''' A single entry of PromotionCodeItemsList; it holds only the item reference, which is omitted
    ''' from the XML while Nothing.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:marketing_2023_2.lists.webservices.netsuite.com")>  _
    Public Class PromotionCodeItems

        Private itemField As RecordRef

        Public Property item() As RecordRef
            Get
                Return Me.itemField
            End Get
            Set
                Me.itemField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Same list shape as PromotionCodeItemsList, applied to PromotionCodePartners entries and
    ''' again carrying a replaceAll attribute that defaults to True.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:marketing_2023_2.lists.webservices.netsuite.com")>  _
    Public Class PromotionCodePartnersList

        ''' <summary>
        ''' Array backing field for the flattened partners elements; it stays Nothing until
        ''' assigned, so a fresh list writes none.
        ''' </summary>
        Private partnersField() As PromotionCodePartners

        Private replaceAllField As Boolean

        ''' <summary>
        ''' Each array entry is serialized as its own &lt;partners&gt; element directly under the
        ''' list element, in array order.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("partners")>  _
        Public Property partners() As PromotionCodePartners()
            Get
                Return Me.partnersField
            End Get
            Set
                Me.partnersField = value
            End Set
        End Property

        ''' <summary>
        ''' Omitted from output while True, because it matches DefaultValue; only False is written
        ''' as an attribute.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute(),  _
         System.ComponentModel.DefaultValueAttribute(true)>  _
        Public Property replaceAll() As Boolean
            Get
                Return Me.replaceAllField
            End Get
            Set
                Me.replaceAllField = value
            End Set
        End Property

        ''' <summary>
        ''' Initialising to True keeps new and deserialized instances consistent with the
        ''' DefaultValue above, which is also the value assumed when the attribute is absent on
        ''' input.
        ''' </summary>
        Public Sub New()
            MyBase.New
            Me.replaceAllField = true
        End Sub
    End Class

    ''' <summary>
    ''' Pairs a partner reference with a code string. Both members are reference types and need no
    ''' Specified flags; each is simply left out of the XML while Nothing.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:marketing_2023_2.lists.webservices.netsuite.com")>  _
    Public Class PromotionCodePartners

        Private partnerField As RecordRef

        Private codeField As String

        Public Property partner() As RecordRef
            Get
                Return Me.partnerField
            End Get
            Set
                Me.partnerField = value
            End Set
        End Property

        Public Property code() As String
            Get
                Return Me.codeField
            End Get
            Set
                Me.codeField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' A subscription record built on Record. Its string members are written only when non-Nothing,
    ''' while its three Boolean members each depend on a matching *Specified flag to be sent.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:marketing_2023_2.lists.webservices.netsuite.com")>  _
    Public Class CampaignSubscription
        Inherits Record

        ''' <summary>
        ''' Strings need no flag: Nothing means no element, but an empty string is still written as
        ''' an empty element.
        ''' </summary>
        Private nameField As String

        Private descriptionField As String

        ''' <summary>
        ''' Value and flag travel together. Setting subscribedByDefault = False with
        ''' subscribedByDefaultFieldSpecified = True sends an explicit false, while leaving the flag
        ''' False sends nothing.
        ''' </summary>
        Private subscribedByDefaultField As Boolean

        Private subscribedByDefaultFieldSpecified As Boolean

        ''' <summary>
        ''' Paired with unsubscribedFieldSpecified below; the Boolean's default False is never sent
        ''' unless that flag is raised.
        ''' </summary>
        Private unsubscribedField As Boolean

        Private unsubscribedFieldSpecified As Boolean

        Private externalNameField As String

        Private externalDescriptionField As String

        ''' <summary>
        ''' isInactive follows the same pairing, so reactivating a record requires sending False
        ''' with isInactiveSpecified set to True.
        ''' </summary>
        Private isInactiveField As Boolean

        Private isInactiveFieldSpecified As Boolean

        ''' <summary>
        ''' Serialized as an attribute on the record element rather than as a child element; see the
        ''' XmlAttributeAttribute on internalId.
        ''' </summary>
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

        Public Property description() As String
            Get
                Return Me.descriptionField
            End Get
            Set
                Me.descriptionField = value
            End Set
        End Property

        ''' <summary>
        ''' The getter and setter touch only the value; callers must set
        ''' subscribedByDefaultSpecified themselves for the value to be serialized.
        ''' </summary>
        Public Property subscribedByDefault() As Boolean
            Get
                Return Me.subscribedByDefaultField
            End Get
            Set
                Me.subscribedByDefaultField = value
            End Set
        End Property

        ''' <summary>
        ''' Set to True by XmlSerializer when a subscribedByDefault element is read, which lets
        ''' callers tell an explicit false apart from an absent one.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property subscribedByDefaultSpecified() As Boolean
            Get
                Return Me.subscribedByDefaultFieldSpecified
            End Get
            Set
                Me.subscribedByDefaultFieldSpecified = value
            End Set
        End Property

        ''' <summary>
        ''' Same contract as subscribedByDefault: it is ignored on output unless
        ''' unsubscribedSpecified is True.
        ''' </summary>
        Public Property unsubscribed() As Boolean
            Get
                Return Me.unsubscribedField
            End Get
            Set
                Me.unsubscribedField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property unsubscribedSpecified() As Boolean
            Get
                Return Me.unsubscribedFieldSpecified
            End Get
            Set
                Me.unsubscribedFieldSpecified = value
            End Set
        End Property

        Public Property externalName() As String
            Get
                Return Me.externalNameField
            End Get
            Set
                Me.externalNameField = value
            End Set
        End Property

        Public Property externalDescription() As String
            Get
                Return Me.externalDescriptionField
            End Get
            Set
                Me.externalDescriptionField = value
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

        ''' <summary>
        ''' XmlIgnore hides this flag from the XML; it only gates whether isInactive is written.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property isInactiveSpecified() As Boolean
            Get
                Return Me.isInactiveFieldSpecified
            End Get
            Set
                Me.isInactiveFieldSpecified = value
            End Set
        End Property

        ''' <summary>
        ''' XmlAttributeAttribute places the id on the element's start tag. Nothing omits the
        ''' attribute.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property internalId() As String
            Get
                Return Me.internalIdField
            End Get
            Set
                Me.internalIdField = value
            End Set
        End Property

        ''' <summary>
        ''' Also written as an attribute when non-Nothing, alongside internalId.
        ''' </summary>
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

    ''' <summary>
    ''' Same name, description, isInactive and id layout as CampaignOffer, CampaignSearchEngine,
    ''' CampaignFamily and CampaignAudience. Only isInactive needs a Specified flag.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:marketing_2023_2.lists.webservices.netsuite.com")>  _
    Public Class CampaignVertical
        Inherits Record

        Private nameField As String

        Private descriptionField As String

        Private isInactiveField As Boolean

        ''' <summary>
        ''' Gates isInactive; until it is set True the inactive state is neither written nor, after
        ''' reading, known to have been supplied.
        ''' </summary>
        Private isInactiveFieldSpecified As Boolean

        ''' <summary>
        ''' Written as an XML attribute of the record element, not as a child element.
        ''' </summary>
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

        Public Property description() As String
            Get
                Return Me.descriptionField
            End Get
            Set
                Me.descriptionField = value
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

        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property isInactiveSpecified() As Boolean
            Get
                Return Me.isInactiveFieldSpecified
            End Get
            Set
                Me.isInactiveFieldSpecified = value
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

    ''' <summary>
    ''' A response record linking references (entity, lead source, campaign event) with a date, a
    ''' channel, a response value, a note and a nested responses list. The date and the response are
    ''' each gated by a Specified flag.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:marketing_2023_2.lists.webservices.netsuite.com")>  _
    Public Class CampaignResponse
        Inherits Record

        ''' <summary>
        ''' RecordRef members are omitted from the XML while Nothing, so unset links are simply not
        ''' sent.
        ''' </summary>
        Private entityField As RecordRef

        Private leadSourceField As RecordRef

        Private campaignEventField As RecordRef

        ''' <summary>
        ''' Date is a value type that starts at its minimum value (year 1). The flag below keeps
        ''' that placeholder from being sent as a real date.
        ''' </summary>
        Private campaignResponseDateField As Date

        ''' <summary>
        ''' False by default; it must be set True for campaignResponseDate to appear in the output.
        ''' </summary>
        Private campaignResponseDateFieldSpecified As Boolean

        Private channelField As String

        ''' <summary>
        ''' Paired with responseFieldSpecified below and gated the same way as the date.
        ''' </summary>
        Private responseField As CampaignResponseResponse

        Private responseFieldSpecified As Boolean

        Private noteField As String

        ''' <summary>
        ''' Nested wrapper whose own replaceAll attribute defaults to True; while this reference is
        ''' Nothing, no responsesList element is written.
        ''' </summary>
        Private responsesListField As CampaignResponseResponsesList

        Private internalIdField As String

        Private externalIdField As String

        Public Property entity() As RecordRef
            Get
                Return Me.entityField
            End Get
            Set
                Me.entityField = value
            End Set
        End Property

        Public Property leadSource() As RecordRef
            Get
                Return Me.leadSourceField
            End Get
            Set
                Me.leadSourceField = value
            End Set
        End Property

        Public Property campaignEvent() As RecordRef
            Get
                Return Me.campaignEventField
            End Get
            Set
                Me.campaignEventField = value
            End Set
        End Property

        ''' <summary>
        ''' XmlSerializer writes this as an xsd:dateTime value, but only while
        ''' campaignResponseDateSpecified is True. A value set without the flag never leaves the
        ''' object.
        ''' </summary>
        Public Property campaignResponseDate() As Date
            Get
                Return Me.campaignResponseDateField
            End Get
            Set
                Me.campaignResponseDateField = value
            End Set
        End Property

        ''' <summary>
        ''' When reading, it becomes True only if the date element was present; otherwise
        ''' campaignResponseDate keeps its default minimum value.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property campaignResponseDateSpecified() As Boolean
            Get
                Return Me.campaignResponseDateFieldSpecified
            End Get
            Set
                Me.campaignResponseDateFieldSpecified = value
            End Set
        End Property

        Public Property channel() As String
            Get
                Return Me.channelField
            End Get
            Set
                Me.channelField = value
            End Set
        End Property

        ''' <summary>
        ''' Setting this value does not by itself cause it to be serialized; responseSpecified must
        ''' also be True.
        ''' </summary>
        Public Property response() As CampaignResponseResponse
            Get
                Return Me.responseField
            End Get
            Set
                Me.responseField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property responseSpecified() As Boolean
            Get
                Return Me.responseFieldSpecified
            End Get
            Set
                Me.responseFieldSpecified = value
            End Set
        End Property

        Public Property note() As String
            Get
                Return Me.noteField
            End Get
            Set
                Me.noteField = value
            End Set
        End Property

        ''' <summary>
        ''' The list's entries are CampaignResponseResponses elements; its replaceAll attribute is
        ''' omitted when True.
        ''' </summary>
        Public Property responsesList() As CampaignResponseResponsesList
            Get
                Return Me.responsesListField
            End Get
            Set
                Me.responsesListField = value
            End Set
        End Property

        ''' <summary>
        ''' Attribute on the record element, consistent with the other record types here.
        ''' </summary>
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

    ''' <summary>
    ''' Wrapper for the repeated responses of a CampaignResponse, built the same way as the
    ''' promotion code lists.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:marketing_2023_2.lists.webservices.netsuite.com")>  _
    Public Class CampaignResponseResponsesList

        ''' <summary>
        ''' Array backing field; each entry maps to one flattened responses element, and Nothing
        ''' writes none.
        ''' </summary>
        Private responsesField() As CampaignResponseResponses

        Private replaceAllField As Boolean

        <System.Xml.Serialization.XmlElementAttribute("responses")>  _
        Public Property responses() As CampaignResponseResponses()
            Get
                Return Me.responsesField
            End Get
            Set
                Me.responsesField = value
            End Set
        End Property

        ''' <summary>
        ''' DefaultValue(true) means only a False value produces a replaceAll attribute in the XML.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute(),  _
         System.ComponentModel.DefaultValueAttribute(true)>  _
        Public Property replaceAll() As Boolean
            Get
                Return Me.replaceAllField
            End Get
            Set
                Me.replaceAllField = value
            End Set
        End Property

        ''' <summary>
        ''' Starting at True matches the declared default, so an absent attribute and a freshly
        ''' built list mean the same thing.
        ''' </summary>
        Public Sub New()
            MyBase.New
            Me.replaceAllField = true
        End Sub
    End Class

    ''' <summary>
    ''' One entry of a response history. All four members are strings, so none needs a Specified
    ''' flag; each is omitted when Nothing.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:marketing_2023_2.lists.webservices.netsuite.com")>  _
    Public Class CampaignResponseResponses

        Private responseField As String

        ''' <summary>
        ''' Unlike campaignResponseDate on CampaignResponse, this date is kept as a String. The
        ''' serializer passes the text through unparsed, and no date format is checked here.
        ''' </summary>
        Private responseDateField As String

        Private authorField As String

        Private noteField As String

        Public Property response() As String
            Get
                Return Me.responseField
            End Get
            Set
                Me.responseField = value
            End Set
        End Property

        Public Property responseDate() As String
            Get
                Return Me.responseDateField
            End Get
            Set
                Me.responseDateField = value
            End Set
        End Property

        Public Property author() As String
            Get
                Return Me.authorField
            End Get
            Set
                Me.authorField = value
            End Set
        End Property

        Public Property note() As String
            Get
                Return Me.noteField
            End Get
            Set
                Me.noteField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Offer record with name, description, a flag-gated isInactive and attribute ids.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:marketing_2023_2.lists.webservices.netsuite.com")>  _
    Public Class CampaignOffer
        Inherits Record

        Private nameField As String

        Private descriptionField As String

        Private isInactiveField As Boolean

        ''' <summary>
        ''' Controls whether isInactive is emitted; raising it with isInactive False sends an
        ''' explicit false.
        ''' </summary>
        Private isInactiveFieldSpecified As Boolean

        ''' <summary>
        ''' Serialized as an attribute, together with externalId, on the CampaignOffer element.
        ''' </summary>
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

        Public Property description() As String
            Get
                Return Me.descriptionField
            End Get
            Set
                Me.descriptionField = value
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

        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property isInactiveSpecified() As Boolean
            Get
                Return Me.isInactiveFieldSpecified
            End Get
            Set
                Me.isInactiveFieldSpecified = value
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

    ''' <summary>
    ''' Channel record whose eventType is gated by eventTypeSpecified, in addition to the usual
    ''' isInactive flag.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:marketing_2023_2.lists.webservices.netsuite.com")>  _
    Public Class CampaignChannel
        Inherits Record

        Private nameField As String

        ''' <summary>
        ''' Paired with eventTypeFieldSpecified, which decides whether the value is written.
        ''' </summary>
        Private eventTypeField As CampaignChannelEventType

        Private eventTypeFieldSpecified As Boolean

        Private descriptionField As String

        Private isInactiveField As Boolean

        Private isInactiveFieldSpecified As Boolean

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

        ''' <summary>
        ''' Changing eventType alone has no effect on the serialized output; eventTypeSpecified must
        ''' be True for the element to be sent.
        ''' </summary>
        Public Property eventType() As CampaignChannelEventType
            Get
                Return Me.eventTypeField
            End Get
            Set
                Me.eventTypeField = value
            End Set
        End Property

        ''' <summary>
        ''' Set by XmlSerializer when an eventType element is read, which lets callers tell an
        ''' explicit value from an absent one.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property eventTypeSpecified() As Boolean
            Get
                Return Me.eventTypeFieldSpecified
            End Get
            Set
                Me.eventTypeFieldSpecified = value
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

        Public Property isInactive() As Boolean
            Get
                Return Me.isInactiveField
            End Get
            Set
                Me.isInactiveField = value
            End Set
        End Property

        ''' <summary>
        ''' Gates isInactive exactly as in the other records.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property isInactiveSpecified() As Boolean
            Get
                Return Me.isInactiveFieldSpecified
            End Get
            Set
                Me.isInactiveFieldSpecified = value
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

    ''' <summary>
    ''' Same flat record shape as CampaignVertical; the isInactive member is sent only while
    ''' isInactiveSpecified is True.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:marketing_2023_2.lists.webservices.netsuite.com")>  _
    Public Class CampaignSearchEngine
        Inherits Record

        Private nameField As String

        Private descriptionField As String

        Private isInactiveField As Boolean

        ''' <summary>
        ''' Default False, so the inactive state is left out of requests until it is set explicitly.
        ''' </summary>
        Private isInactiveFieldSpecified As Boolean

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

        Public Property description() As String
            Get
                Return Me.descriptionField
            End Get
            Set
                Me.descriptionField = value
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

        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property isInactiveSpecified() As Boolean
            Get
                Return Me.isInactiveFieldSpecified
            End Get
            Set
                Me.isInactiveFieldSpecified = value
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

    ''' <summary>
    ''' Same flat record shape as CampaignVertical, with flag-gated isInactive and attribute ids.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:marketing_2023_2.lists.webservices.netsuite.com")>  _
    Public Class CampaignFamily
        Inherits Record

        Private nameField As String

        Private descriptionField As String

        Private isInactiveField As Boolean

        ''' <summary>
        ''' Must be True for isInactive to be written, whatever isInactive holds.
        ''' </summary>
        Private isInactiveFieldSpecified As Boolean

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

        Public Property description() As String
            Get
                Return Me.descriptionField
            End Get
            Set
                Me.descriptionField = value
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

        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property isInactiveSpecified() As Boolean
            Get
                Return Me.isInactiveFieldSpecified
            End Get
            Set
                Me.isInactiveFieldSpecified = value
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

    ''' <summary>
    ''' Same flat record shape again: name and description strings, a flag-gated isInactive and
    ''' attribute ids.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:marketing_2023_2.lists.webservices.netsuite.com")>  _
    Public Class CampaignAudience
        Inherits Record

        Private nameField As String

        Private descriptionField As String

        Private isInactiveField As Boolean

        ''' <summary>
        ''' Default False; the inactive value is neither sent nor, after reading, reported as
        ''' present unless this is True.
        ''' </summary>
        Private isInactiveFieldSpecified As Boolean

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

        Public Property description() As String
            Get
                Return Me.descriptionField
            End Get
            Set
                Me.descriptionField = value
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

        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property isInactiveSpecified() As Boolean
            Get
                Return Me.isInactiveFieldSpecified
            End Get
            Set
                Me.isInactiveFieldSpecified = value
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

    ''' <summary>
    ''' A category record adding a parent reference, a lead source reference and an isexternal
    ''' Boolean to the common name, description and isInactive layout. Both Booleans are gated by
    ''' their own Specified flags.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:marketing_2023_2.lists.webservices.netsuite.com")>  _
    Public Class CampaignCategory
        Inherits Record

        Private nameField As String

        ''' <summary>
        ''' A RecordRef to another record; while Nothing, no parent element is written.
        ''' </summary>
        Private parentField As RecordRef

        Private leadSourceField As RecordRef

        Private descriptionField As String

        ''' <summary>
        ''' Its lower-case spelling is used as the XML element name, since no XmlElementAttribute
        ''' renames it.
        ''' </summary>
        Private isexternalField As Boolean

        Private isexternalFieldSpecified As Boolean

        Private isInactiveField As Boolean

        Private isInactiveFieldSpecified As Boolean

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

        Public Property parent() As RecordRef
            Get
                Return Me.parentField
            End Get
            Set
                Me.parentField = value
            End Set
        End Property

        Public Property leadSource() As RecordRef
            Get
                Return Me.leadSourceField
            End Get
            Set
                Me.leadSourceField = value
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

        ''' <summary>
        ''' Written only while isexternalSpecified is True; False is the value until it is assigned.
        ''' </summary>
        Public Property isexternal() As Boolean
            Get
                Return Me.isexternalField
            End Get
            Set
                Me.isexternalField = value
            End Set
        End Property

        ''' <summary>
        ''' XmlIgnore hides the flag from the XML; it is raised on read when an isexternal element
        ''' was present.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property isexternalSpecified() As Boolean
            Get
                Return Me.isexternalFieldSpecified
            End Get
            Set
                Me.isexternalFieldSpecified = value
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

        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property isInactiveSpecified() As Boolean
            Get
                Return Me.isInactiveFieldSpecified
            End Get
            Set
                Me.isInactiveFieldSpecified = value
            End Set
        End Property

        ''' <summary>
        ''' Attribute on the CampaignCategory element. Nothing omits it, leaving the record
        ''' identified only by externalId, if that is set.
        ''' </summary>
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

End Namespace
