' Data classes that the .NET XmlSerializer maps to and from SOAP messages: asynchronous job
' results, write response lists, attach and detach references, server time, data-center domains
' and currency rates. Each public property reads and writes one private backing field with no
' checks, so null, zero and duplicate values pass straight through. The attributes carry the
' behaviour that matters. XmlType fixes each class's XML type name and namespace, XmlInclude lets
' the abstract reference bases be read and written as their subclasses, and the array attributes
' decide whether a list is wrapped. Results nest: an asynchronous write result holds a
' WriteResponseList, and each entry in that list pairs a Status with a BaseRef.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace com.netsuite.webservices

    ''' <summary>
    ''' Result of an asynchronous get-list job. On top of the AsyncResult base it adds only the read
    ''' responses, while the add, update, upsert and delete results below carry a WriteResponseList
    ''' instead. Serializable allows runtime serialization of the private fields, and
    ''' DebuggerStepThrough makes the debugger skip these accessors, as on every class here.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:messages_2023_2.platform.webservices.netsuite.com")>  _
    Public Class AsyncGetListResult
        Inherits AsyncResult

        ''' <summary>
        ''' Stays Nothing until assigned. When it is Nothing, the serializer leaves the element out
        ''' rather than writing an empty one.
        ''' </summary>
        Private readResponseListField As ReadResponseList

        Public Property readResponseList() As ReadResponseList
            Get
                Return Me.readResponseListField
            End Get
            Set
                Me.readResponseListField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Has the same shape as the add, update and upsert results: one WriteResponseList beside the
    ''' inherited members. Code that reads write outcomes can therefore handle the four alike,
    ''' although they share no type beyond AsyncResult.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThrough(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:messages_2023_2.platform.webservices.netsuite.com")>  _
    Public Class AsyncDeleteListResult
        Inherits AsyncResult

        ''' <summary>
        ''' Nothing until the reply supplies it, so check it before reading status or entries.
        ''' </summary>
        Private writeResponseListField As WriteResponseList

        Public Property writeResponseList() As WriteResponseList
            Get
                Return Me.writeResponseListField
            End Get
            Set
                Me.writeResponseListField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Outcome of a list write: an overall Status plus one WriteResponse per record. The member
    ''' attributes matter for the wire format. Status is placed in the core namespace even though
    ''' this class sits in the messages namespace, and the array is written flat.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThrough(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:messages_2023_2.platform.webservices.netsuite.com")>  _
    Public Class WriteResponseList

        Private statusField As Status

        ''' <summary>
        ''' When this is Nothing, no writeResponse elements are written, because the array is
        ''' unwrapped and has no enclosing element to leave empty.
        ''' </summary>
        Private writeResponseField() As WriteResponse

        ''' <summary>
        ''' Moves the status element into the core namespace inside this messages-namespace type.
        ''' Removing the attribute would change the namespace the element is written and matched in.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute([Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com")>  _
        Public Property status() As Status
            Get
                Return Me.statusField
            End Get
            Set
                Me.statusField = value
            End Set
        End Property

        ''' <summary>
        ''' XmlElement on an array makes each item appear directly as a writeResponse element, with
        ''' no wrapping list element. For example, three records serialize as status followed by
        ''' three sibling writeResponse elements, in declaration order.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("writeResponse")>  _
        Public Property writeResponse() As WriteResponse()
            Get
                Return Me.writeResponseField
            End Get
            Set
                Me.writeResponseField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Outcome for one record in a list write: its Status, placed in the core namespace exactly as
    ''' in WriteResponseList, and a BaseRef for the record.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThrough(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:messages_2023_2.platform.webservices.netsuite.com")>  _
    Public Class WriteResponse

        Private statusField As Status

        Private baseRefField As BaseRef

        ''' <summary>
        ''' Same namespace override as in WriteResponseList. Both must agree, or the status elements
        ''' of the list and of its entries land in different namespaces.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute([Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com")>  _
        Public Property status() As Status
            Get
                Return Me.statusField
            End Get
            Set
                Me.statusField = value
            End Set
        End Property

        ''' <summary>
        ''' No XmlElement attribute here, so the element takes the property name baseRef.
        ''' </summary>
        Public Property baseRef() As BaseRef
            Get
                Return Me.baseRefField
            End Get
            Set
                Me.baseRefField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Write-job result with the same single WriteResponseList member as the delete, update and add
    ''' results.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThrough(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:messages_2023_2.platform.webservices.netsuite.com")>  _
    Public Class AsyncUpsertListResult
        Inherits AsyncResult

        Private writeResponseListField As WriteResponseList

        Public Property writeResponseList() As WriteResponseList
            Get
                Return Me.writeResponseListField
            End Get
            Set
                Me.writeResponseListField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Write-job result whose only addition to AsyncResult is the WriteResponseList.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThrough(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:messages_2023_2.platform.webservices.netsuite.com")>  _
    Public Class AsyncUpdateListResult
        Inherits AsyncResult

        Private writeResponseListField As WriteResponseList

        Public Property writeResponseList() As WriteResponseList
            Get
                Return Me.writeResponseListField
            End Get
            Set
                Me.writeResponseListField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Write-job result holding one WriteResponseList. Its per-record entries follow the order of
    ''' the serialized writeResponse elements.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThrough(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:messages_2023_2.platform.webservices.netsuite.com")>  _
    Public Class AsyncAddListResult
        Inherits AsyncResult

        Private writeResponseListField As WriteResponseList

        Public Property writeResponseList() As WriteResponseList
            Get
                Return Me.writeResponseListField
            End Get
            Set
                Me.writeResponseListField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Progress snapshot of an asynchronous job, keyed by jobId. Unlike the job results above, it
    ''' sits in the core namespace and does not inherit AsyncResult. Its three value-type members
    ''' have no Specified companion, so the serializer always writes them, even at their defaults.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThrough(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com")>  _
    Public Class AsyncStatusResult

        Private jobIdField As String

        ''' <summary>
        ''' An unset status still holds the enum's default value, and that value is serialized
        ''' because there is no flag to suppress it.
        ''' </summary>
        Private statusField As AsyncStatusType

        ''' <summary>
        ''' Always written, so a freshly built object sends 0 rather than omitting the element.
        ''' Nothing here bounds the value.
        ''' </summary>
        Private percentCompletedField As Double

        ''' <summary>
        ''' Also always written, with 0 going out when unset. The value is kept exactly as received.
        ''' </summary>
        Private estRemainingDurationField As Double

        Public Property jobId() As String
            Get
                Return Me.jobIdField
            End Get
            Set
                Me.jobIdField = value
            End Set
        End Property

        Public Property status() As AsyncStatusType
            Get
                Return Me.statusField
            End Get
            Set
                Me.statusField = value
            End Set
        End Property

        Public Property percentCompleted() As Double
            Get
                Return Me.percentCompletedField
            End Get
            Set
                Me.percentCompletedField = value
            End Set
        End Property

        Public Property estRemainingDuration() As Double
            Get
                Return Me.estRemainingDurationField
            End Get
            Set
                Me.estRemainingDurationField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Pairs an event reference with an attendee response. The response is an enum without a
    ''' Specified flag, so it is serialized even when never set, while a Nothing eventId is simply
    ''' omitted.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com")>  _
    Public Class UpdateInviteeStatusReference

        Private eventIdField As RecordRef

        Private responseCodeField As CalendarEventAttendeeResponse

        Public Property eventId() As RecordRef
            Get
                Return Me.eventIdField
            End Get
            Set
                Me.eventIdField = value
            End Set
        End Property

        Public Property responseCode() As CalendarEventAttendeeResponse
            Get
                Return Me.responseCodeField
            End Get
            Set
                Me.responseCodeField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Abstract base for detach requests that holds only the record to detach from; MustInherit
    ''' forces callers to build a subclass. XmlInclude registers DetachBasicReference so the
    ''' serializer can write it with an xsi:type naming the subclass wherever the declared type is
    ''' DetachReference. A new subclass must also be listed here, or serializing it through a
    ''' base-typed member fails.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThrough(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(DetachBasicReference)),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com")>  _
    Public MustInherit Class DetachReference

        Private detachFromField As BaseRef

        Public Property detachFrom() As BaseRef
            Get
                Return Me.detachFromField
            End Get
            Set
                Me.detachFromField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Adds the record being detached. The serializer writes base members first, so detachedRecord
    ''' follows the inherited detachFrom element.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThrough(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com")>  _
    Public Class DetachBasicReference
        Inherits DetachReference

        Private detachedRecordField As BaseRef

        Public Property detachedRecord() As BaseRef
            Get
                Return Me.detachedRecordField
            End Get
            Set
                Me.detachedRecordField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Abstract base for attach requests that holds only the target record. Both subclasses are
    ''' listed in XmlInclude, so either one can be sent or received where an AttachReference is
    ''' declared, and any further subclass needs its own entry.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThrough(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(AttachBasicReference)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(AttachContactReference)),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com")>  _
    Public MustInherit Class AttachReference

        Private attachToField As BaseRef

        Public Property attachTo() As BaseRef
            Get
                Return Me.attachToField
            End Get
            Set
                Me.attachToField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Simplest attach form: the attached record, written after the inherited attachTo element.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThrough(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com")>  _
    Public Class AttachBasicReference
        Inherits AttachReference

        Private attachedRecordField As BaseRef

        Public Property attachedRecord() As BaseRef
            Get
                Return Me.attachedRecordField
            End Get
            Set
                Me.attachedRecordField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Attach form that names a contact and, optionally, a role instead of a generic record. Its
    ''' elements follow attachTo in declaration order.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThrough(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com")>  _
    Public Class AttachContactReference
        Inherits AttachReference

        Private contactField As RecordRef

        ''' <summary>
        ''' May be left Nothing; the element is then omitted and only the contact is sent.
        ''' </summary>
        Private contactRoleField As RecordRef

        Public Property contact() As RecordRef
            Get
                Return Me.contactField
            End Get
            Set
                Me.contactField = value
            End Set
        End Property

        Public Property contactRole() As RecordRef
            Get
                Return Me.contactRoleField
            End Get
            Set
                Me.contactRoleField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Result of the server-time call. Status needs no namespace override here because the class
    ''' already sits in the core namespace. ServerTime is a Date without a Specified flag, so it is
    ''' always written and goes out as the minimum Date value if never set.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThrough(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com")>  _
    Public Class GetServerTimeResult

        Private statusField As Status

        Private serverTimeField As Date

        Public Property status() As Status
            Get
                Return Me.statusField
            End Get
            Set
                Me.statusField = value
            End Set
        End Property

        ''' <summary>
        ''' Time-zone handling follows the serializer's DateTime rules; this property does no
        ''' conversion.
        ''' </summary>
        Public Property serverTime() As Date
            Get
                Return Me.serverTimeField
            End Get
            Set
                Me.serverTimeField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' One summarized posting line with ten RecordRef dimensions and an amount. Each RecordRef left
    ''' Nothing is omitted when serialized. Amount is a Double without a Specified flag, so it is
    ''' always written, and an unset amount goes out as 0.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThrough(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com")>  _
    Public Class PostingTransactionSummary

        Private periodField As RecordRef

        Private accountField As RecordRef

        Private parentItemField As RecordRef

        Private itemField As RecordRef

        Private entityField As RecordRef

        Private departmentField As RecordRef

        Private classField As RecordRef

        Private locationField As RecordRef

        Private subsidiaryField As RecordRef

        Private bookField As RecordRef

        Private amountField As Double

        Public Property period() As RecordRef
            Get
                Return Me.periodField
            End Get
            Set
                Me.periodField = value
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

        Public Property parentItem() As RecordRef
            Get
                Return Me.parentItemField
            End Get
            Set
                Me.parentItemField = value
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

        Public Property entity() As RecordRef
            Get
                Return Me.entityField
            End Get
            Set
                Me.entityField = value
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

        ''' <summary>
        ''' The brackets escape the VB keyword. The serializer takes the element name from the
        ''' property, so it appears on the wire as class.
        ''' </summary>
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

        Public Property subsidiary() As RecordRef
            Get
                Return Me.subsidiaryField
            End Get
            Set
                Me.subsidiaryField = value
            End Set
        End Property

        Public Property book() As RecordRef
            Get
                Return Me.bookField
            End Get
            Set
                Me.bookField = value
            End Set
        End Property

        ''' <summary>
        ''' Held as Double, so a value such as 0.1 is stored as the nearest binary fraction. Exact
        ''' decimal sums need conversion by the caller.
        ''' </summary>
        Public Property amount() As Double
            Get
                Return Me.amountField
            End Get
            Set
                Me.amountField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Three domain strings kept exactly as given. Nothing here checks their format or adds a
    ''' scheme, and a Nothing domain is left out when serialized.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThrough(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com")>  _
    Public Class DataCenterUrls

        Private restDomainField As String

        Private webservicesDomainField As String

        Private systemDomainField As String

        Public Property restDomain() As String
            Get
                Return Me.restDomainField
            End Get
            Set
                Me.restDomainField = value
            End Set
        End Property

        Public Property webservicesDomain() As String
            Get
                Return Me.webservicesDomainField
            End Get
            Set
                Me.webservicesDomainField = value
            End Set
        End Property

        Public Property systemDomain() As String
            Get
                Return Me.systemDomainField
            End Get
            Set
                Me.systemDomainField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Status of the domain lookup plus the domains themselves. dataCenterUrls stays Nothing
    ''' whenever the reply carried no such element, so check it before reading a domain.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThrough(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com")>  _
    Public Class GetDataCenterUrlsResult

        Private statusField As Status

        Private dataCenterUrlsField As DataCenterUrls

        Public Property status() As Status
            Get
                Return Me.statusField
            End Get
            Set
                Me.statusField = value
            End Set
        End Property

        Public Property dataCenterUrls() As DataCenterUrls
            Get
                Return Me.dataCenterUrlsField
            End Get
            Set
                Me.dataCenterUrlsField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' TypeName keeps the XML type name CurrencyRate while the .NET class is CurrencyRate1. The
    ''' class can be renamed without touching the wire format, but the TypeName must stay.
    ''' exchangeRate and effectiveDate are value types without Specified flags, so they are always
    ''' serialized.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThrough(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(TypeName:="CurrencyRate", [Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com")>  _
    Public Class CurrencyRate1

        Private baseCurrencyField As RecordRef

        Private fromCurrencyField As RecordRef

        ''' <summary>
        ''' Double, so a rate such as 1.1 is held as the nearest binary value. An unset rate is sent
        ''' as 0.
        ''' </summary>
        Private exchangeRateField As Double

        Private effectiveDateField As Date

        Public Property baseCurrency() As RecordRef
            Get
                Return Me.baseCurrencyField
            End Get
            Set
                Me.baseCurrencyField = value
            End Set
        End Property

        Public Property fromCurrency() As RecordRef
            Get
                Return Me.fromCurrencyField
            End Get
            Set
                Me.fromCurrencyField = value
            End Set
        End Property

        Public Property exchangeRate() As Double
            Get
                Return Me.exchangeRateField
            End Get
            Set
                Me.exchangeRateField = value
            End Set
        End Property

        Public Property effectiveDate() As Date
            Get
                Return Me.effectiveDateField
            End Get
            Set
                Me.effectiveDateField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Result of a currency-rate query: a Status plus the list of rates, which is serialized as a
    ''' wrapped array.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThrough(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com")>  _
    Public Class GetCurrencyRateResult

        Private statusField As Status

        Private currencyRateListField() As CurrencyRate1

        Public Property status() As Status
            Get
                Return Me.statusField
            End Get
            Set
                Me.statusField = value
            End Set
        End Property

        ''' <summary>
        ''' XmlArrayItem makes this a wrapped list: a currencyRateList element with one currencyRate
        ''' child per entry, so two rates give one wrapper holding two children. IsNullable false
        ''' means a Nothing entry is skipped rather than written as a nil element.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayItemAttribute("currencyRate", IsNullable:=false)>  _
        Public Property currencyRateList() As CurrencyRate1()
            Get
                Return Me.currencyRateListField
            End Get
            Set
                Me.currencyRateListField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Query filter for currency rates. Both currency references are optional and are omitted when
    ''' Nothing, and effectiveDate is sent only when effectiveDateSpecified is True.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThrough(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com")>  _
    Public Class CurrencyRateFilter

        Private baseCurrencyField As RecordRef

        Private fromCurrencyField As RecordRef

        ''' <summary>
        ''' Date is a value type and cannot be Nothing, so the Specified flag below is what marks
        ''' the date as absent.
        ''' </summary>
        Private effectiveDateField As Date

        ''' <summary>
        ''' Follows the serializer's name-plus-Specified convention. When False, effectiveDate is
        ''' not written at all; when reading, the serializer sets it True if the element was
        ''' present. For example, assigning a date but leaving this False sends a filter with no
        ''' date, and the date is silently dropped.
        ''' </summary>
        Private effectiveDateFieldSpecified As Boolean

        Public Property baseCurrency() As RecordRef
            Get
                Return Me.baseCurrencyField
            End Get
            Set
                Me.baseCurrencyField = value
            End Set
        End Property

        Public Property fromCurrency() As RecordRef
            Get
                Return Me.fromCurrencyField
            End Get
            Set
                Me.fromCurrencyField = value
            End Set
        End Property

        Public Property effectiveDate() As Date
            Get
                Return Me.effectiveDateField
            End Get
            Set
                Me.effectiveDateField = value
            End Set
        End Property

        ''' <summary>
        ''' XmlIgnore keeps the flag itself off the wire. The serializer still finds it by name to
        ''' decide whether effectiveDate is emitted, so renaming either property breaks the pairing.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property effectiveDateSpecified() As Boolean
            Get
                Return Me.effectiveDateFieldSpecified
            End Get
            Set
                Me.effectiveDateFieldSpecified = value
            End Set
        End Property
    End Class
End Namespace
