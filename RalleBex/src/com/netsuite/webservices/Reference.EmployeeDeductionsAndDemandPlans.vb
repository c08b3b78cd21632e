' Plain data holders that XmlSerializer maps to and from SOAP bodies for employee sub-lists, item
' supply and demand plans, and resource allocations, each bound to a schema namespace by
' XmlTypeAttribute. Every member is a private field behind a pass-through property, so nothing is
' validated and no state exists beyond what the caller or the serializer sets. Optional value-type
' members pair with an XmlIgnore'd ...Specified flag that the serializer checks before writing and
' sets when reading, while references are left out when Nothing. List wrappers carry a row array
' plus a replaceAll attribute, and the Record subclasses nest those wrappers, so data flows from
' record to list to row.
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
    ''' Holds one optional numeric id plus four free-text strings, all written as child elements in
    ''' declaration order, so reordering the properties below changes the element order in the XML.
    ''' Serializable lets an instance also go through runtime binary serialization.
    ''' DebuggerStepThrough makes the debugger step over these accessor bodies.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:employees_2023_2.lists.webservices.netsuite.com")>  _
    Public Class EmployeeEmergencyContact
        
        ''' <summary>
        ''' Written as xs:long. Zero is a legal id, which is why presence is tracked in
        ''' idFieldSpecified rather than by testing for zero.
        ''' </summary>
        Private idField As Long
        
        ''' <summary>
        ''' Starts False, so a new contact leaves out the id element even after idField is assigned.
        ''' The serializer sets it True on read only when an id element was present.
        ''' </summary>
        Private idFieldSpecified As Boolean
        
        ''' <summary>
        ''' The four String fields need no Specified partner: XmlSerializer omits an element whose
        ''' value is Nothing, but an empty string still produces an empty element, e.g. &lt;contact
        ''' /&gt;.
        ''' </summary>
        Private contactField As String
        
        Private relationshipField As String
        
        Private addressField As String
        
        Private phoneField As String
        
        '''<remarks/>
        Public Property id() As Long
            Get
                ' Returns the stored value even when idSpecified is False; after reading a message
                ' with no id element this is 0, so check idSpecified before trusting it.
                Return Me.idField
            End Get
            Set
                ' Setting id does not touch idSpecified, so a value assigned here alone stays out
                ' of the serialized XML until the flag is also set True.
                Me.idField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property idSpecified() As Boolean
            Get
                ' XmlIgnore keeps the flag itself out of the XML. The serializer finds it only by
                ' the name id + Specified, so renaming either property breaks the pairing and id
                ' would then be written every time.
                Return Me.idFieldSpecified
            End Get
            Set
                ' Setting this True with id still at 0 sends <id>0</id>, an explicit zero rather
                ' than an absent value.
                Me.idFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property contact() As String
            Get
                Return Me.contactField
            End Get
            Set
                ' The caller's string is stored as given, with no trimming, length check or null
                ' replacement.
                Me.contactField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property relationship() As String
            Get
                Return Me.relationshipField
            End Get
            Set
                Me.relationshipField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property address() As String
            Get
                Return Me.addressField
            End Get
            Set
                ' Address is one plain string here, so any line breaks inside it are carried
                ' through as text content rather than split into separate elements.
                Me.addressField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property phone() As String
            Get
                Return Me.phoneField
            End Get
            Set
                ' Phone is kept as text, so leading zeros and symbols such as + survive, which a
                ' numeric type would not preserve.
                Me.phoneField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:employees_2023_2.lists.webservices.netsuite.com")>  _
    Public Class EmployeeHcmPositionList
        
        ''' <summary>
        ''' XmlElementAttribute on an array writes each entry as a repeated employeeHcmPosition
        ''' element directly inside the list element, with no extra wrapper. Nothing and an empty
        ''' array both give a list element with no children.
        ''' </summary>
        Private employeeHcmPositionField() As EmployeeHcmPosition
        
        ''' <summary>
        ''' Initialized True and marked DefaultValue(True), so the replaceAll attribute is written
        ''' only when False: replaceAll = False emits replaceAll="false", the default emits nothing,
        ''' and a reader that finds no attribute keeps True from this initializer.
        ''' </summary>
        Private replaceAllField As Boolean = true
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("employeeHcmPosition")>  _
        Public Property employeeHcmPosition() As EmployeeHcmPosition()
            Get
                ' Returns the stored array reference itself, so changing an element of the
                ' returned array changes this list directly.
                Return Me.employeeHcmPositionField
            End Get
            Set
                ' Keeps the caller's array without copying; later edits the caller makes to that
                ' array show up here and in the next serialization.
                Me.employeeHcmPositionField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute(),  _
         System.ComponentModel.DefaultValueAttribute(true)>  _
        Public Property replaceAll() As Boolean
            Get
                ' Because the attribute is omitted at its default, a round trip of a list whose
                ' replaceAll is True produces XML with no replaceAll attribute at all.
                Return Me.replaceAllField
            End Get
            Set
                ' Keep the initializer and the DefaultValue attribute in step if either changes;
                ' if they disagreed, a newly built list would write the attribute even though no
                ' one set it.
                Me.replaceAllField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:employees_2023_2.lists.webservices.netsuite.com")>  _
    Public Class EmployeeHcmPosition
        
        ''' <summary>
        ''' The four RecordRef members of a position are references and are simply left out when
        ''' Nothing. Only the three value-type members (primaryPosition, positionAllocation,
        ''' fullTimeEquivalent) need Specified flags.
        ''' </summary>
        Private positionField As RecordRef
        
        ''' <summary>
        ''' A Boolean defaults to False, which cannot be told apart from not sent, so
        ''' primaryPositionFieldSpecified decides whether
        ''' &lt;primaryPosition&gt;false&lt;/primaryPosition&gt; is written at all.
        ''' </summary>
        Private primaryPositionField As Boolean
        
        ''' <summary>
        ''' To send an explicit False, set primaryPositionSpecified True and leave primaryPosition
        ''' False; leaving the flag False drops the element whatever primaryPosition holds.
        ''' </summary>
        Private primaryPositionFieldSpecified As Boolean
        
        ''' <summary>
        ''' Unlike position, which is a RecordRef, this is a bare string, so it carries no structure
        ''' of its own and is omitted only when Nothing.
        ''' </summary>
        Private positionIdField As String
        
        ''' <summary>
        ''' Double with a presence flag, e.g. positionAllocation = 50 with
        ''' positionAllocationSpecified still False sends nothing for this member.
        ''' </summary>
        Private positionAllocationField As Double
        
        Private positionAllocationFieldSpecified As Boolean
        
        ''' <summary>
        ''' Written through the serializer's culture-invariant double formatting, so 0.5 appears as
        ''' 0.5 regardless of the thread culture's decimal separator.
        ''' </summary>
        Private fullTimeEquivalentField As Double
        
        Private fullTimeEquivalentFieldSpecified As Boolean
        
        ''' <summary>
        ''' Each RecordRef is held by reference; assigning one instance to several positions shares
        ''' it, so a later edit to it affects all of them.
        ''' </summary>
        Private employmentCategoryField As RecordRef
        
        Private reportsToField As RecordRef
        
        Private subsidiaryField As RecordRef
        
        Private locationField As RecordRef
        
        '''<remarks/>
        Public Property position() As RecordRef
            Get
                Return Me.positionField
            End Get
            Set
                Me.positionField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property primaryPosition() As Boolean
            Get
                ' Returns the raw Boolean; on a deserialized position it is False both when the
                ' message said false and when the element was absent, so primaryPositionSpecified
                ' tells the two apart.
                Return Me.primaryPositionField
            End Get
            Set
                Me.primaryPositionField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property primaryPositionSpecified() As Boolean
            Get
                Return Me.primaryPositionFieldSpecified
            End Get
            Set
                ' The serializer sets this True when it reads a primaryPosition element, whatever
                ' value that element carries.
                Me.primaryPositionFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property positionId() As String
            Get
                Return Me.positionIdField
            End Get
            Set
                Me.positionIdField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property positionAllocation() As Double
            Get
                ' Holds the value exactly as assigned; no range check is applied here, so negative
                ' or very large numbers pass through unchanged.
                Return Me.positionAllocationField
            End Get
            Set
                Me.positionAllocationField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property positionAllocationSpecified() As Boolean
            Get
                Return Me.positionAllocationFieldSpecified
            End Get
            Set
                ' Set this together with positionAllocation when building a request; assigning
                ' only the number leaves the element out.
                Me.positionAllocationFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property fullTimeEquivalent() As Double
            Get
                Return Me.fullTimeEquivalentField
            End Get
            Set
                ' No link to positionAllocation is enforced here; each of the two numbers is sent
                ' or left out by its own flag.
                Me.fullTimeEquivalentField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property fullTimeEquivalentSpecified() As Boolean
            Get
                Return Me.fullTimeEquivalentFieldSpecified
            End Get
            Set
                ' Flag for fullTimeEquivalent; setting it with the field still at 0.0 emits
                ' <fullTimeEquivalent>0</fullTimeEquivalent>.
                Me.fullTimeEquivalentFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property employmentCategory() As RecordRef
            Get
                Return Me.employmentCategoryField
            End Get
            Set
                Me.employmentCategoryField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property reportsTo() As RecordRef
            Get
                Return Me.reportsToField
            End Get
            Set
                ' reportsTo and the members after it are written in declaration order, after
                ' employmentCategory.
                Me.reportsToField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property subsidiary() As RecordRef
            Get
                Return Me.subsidiaryField
            End Get
            Set
                Me.subsidiaryField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property location() As RecordRef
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
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:employees_2023_2.lists.webservices.netsuite.com")>  _
    Public Class EmployeeDeductionList
        
        ''' <summary>
        ''' Same unwrapped layout as the position list: each array entry becomes one
        ''' employeeDeduction element directly under the list element, and element order follows
        ''' array order.
        ''' </summary>
        Private employeeDeductionField() As EmployeeDeduction
        
        ''' <summary>
        ''' The True default means a serialized deduction list normally carries no replaceAll
        ''' attribute; only an explicit False is written out.
        ''' </summary>
        Private replaceAllField As Boolean = true
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("employeeDeduction")>  _
        Public Property employeeDeduction() As EmployeeDeduction()
            Get
                Return Me.employeeDeductionField
            End Get
            Set
                ' The stored array is the caller's own, so sharing one array between two
                ' EmployeeDeductionList objects makes them change together.
                Me.employeeDeductionField = value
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
                Me.replaceAllField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:employees_2023_2.lists.webservices.netsuite.com")>  _
    Public Class EmployeeDeduction
        
        ''' <summary>
        ''' Reference to a payroll item record; Nothing omits the element, and no Specified flag is
        ''' involved.
        ''' </summary>
        Private payrollItemField As RecordRef
        
        ''' <summary>
        ''' Held as text rather than a number, so whatever string is assigned is sent verbatim and
        ''' no numeric parsing happens on read.
        ''' </summary>
        Private rateField As String
        
        ''' <summary>
        ''' Double that counts only when limitSpecified is True; a read message without a limit
        ''' element leaves this at 0.0.
        ''' </summary>
        Private limitField As Double
        
        ''' <summary>
        ''' Lets a caller distinguish a deduction whose limit was never sent from one sent with
        ''' limit 0.
        ''' </summary>
        Private limitFieldSpecified As Boolean
        
        ''' <summary>
        ''' Boolean state of the deduction; to send an explicit False, inactiveSpecified must be
        ''' True as well.
        ''' </summary>
        Private inactiveField As Boolean
        
        ''' <summary>
        ''' Left False on new objects, so a freshly built deduction says nothing about its inactive
        ''' state.
        ''' </summary>
        Private inactiveFieldSpecified As Boolean
        
        ''' <summary>
        ''' With no DataType given, XmlSerializer writes this Date as xs:dateTime in round-trip
        ''' form: a Utc value ends in Z, a Local value carries its offset, and an Unspecified value
        ''' carries neither.
        ''' </summary>
        Private effectiveDateField As Date
        
        ''' <summary>
        ''' When False the effectiveDate element is omitted and the field keeps Date.MinValue unless
        ''' assigned.
        ''' </summary>
        Private effectiveDateFieldSpecified As Boolean
        
        ''' <summary>
        ''' Independent of effectiveDate; nothing in this class compares the two dates or their
        ''' order.
        ''' </summary>
        Private expirationDateField As Date
        
        ''' <summary>
        ''' The serializer sets this True only when an expirationDate element was present in the
        ''' message it read.
        ''' </summary>
        Private expirationDateFieldSpecified As Boolean
        
        '''<remarks/>
        Public Property payrollItem() As RecordRef
            Get
                Return Me.payrollItemField
            End Get
            Set
                Me.payrollItemField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property rate() As String
            Get
                ' Returns the text as received; callers needing a number must parse it themselves,
                ' with the usual culture and format questions.
                Return Me.rateField
            End Get
            Set
                Me.rateField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property limit() As Double
            Get
                ' Read limitSpecified before using this; an absent limit element reads as 0.0
                ' here.
                Return Me.limitField
            End Get
            Set
                Me.limitField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property limitSpecified() As Boolean
            Get
                Return Me.limitFieldSpecified
            End Get
            Set
                Me.limitFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property inactive() As Boolean
            Get
                Return Me.inactiveField
            End Get
            Set
                Me.inactiveField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property inactiveSpecified() As Boolean
            Get
                Return Me.inactiveFieldSpecified
            End Get
            Set
                Me.inactiveFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property effectiveDate() As Date
            Get
                ' The returned Date keeps the Kind the serializer assigned on read, which follows
                ' the zone designator, if any, in the XML text.
                Return Me.effectiveDateField
            End Get
            Set
                ' Storing a Date does not convert it; its Kind decides how it is written, so the
                ' same clock time can serialize with or without a zone.
                Me.effectiveDateField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property effectiveDateSpecified() As Boolean
            Get
                Return Me.effectiveDateFieldSpecified
            End Get
            Set
                Me.effectiveDateFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property expirationDate() As Date
            Get
                Return Me.expirationDateField
            End Get
            Set
                ' Assigning expirationDate leaves expirationDateSpecified untouched; set the flag
                ' too or the date is not sent.
                Me.expirationDateField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property expirationDateSpecified() As Boolean
            Get
                Return Me.expirationDateFieldSpecified
            End Get
            Set
                Me.expirationDateFieldSpecified = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:employees_2023_2.lists.webservices.netsuite.com")>  _
    Public Class EmployeeCorporateCardsList
        
        ''' <summary>
        ''' The element name is fixed by XmlElementAttribute as corporateCards, so renaming this
        ''' field or its property leaves the XML unchanged; each entry becomes one corporateCards
        ''' element.
        ''' </summary>
        Private corporateCardsField() As EmployeeCorporateCards
        
        ''' <summary>
        ''' Same True default and DefaultValue pairing as the other wrappers in the employee
        ''' namespace: only False is written.
        ''' </summary>
        Private replaceAllField As Boolean = true
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("corporateCards")>  _
        Public Property corporateCards() As EmployeeCorporateCards()
            Get
                Return Me.corporateCardsField
            End Get
            Set
                Me.corporateCardsField = value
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
                Me.replaceAllField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:employees_2023_2.lists.webservices.netsuite.com")>  _
    Public Class EmployeeCorporateCards
        
        ''' <summary>
        ''' Card name as plain text; Nothing omits the element, and an empty string is written as an
        ''' empty element.
        ''' </summary>
        Private embossedNameField As String
        
        ''' <summary>
        ''' Date written as xs:dateTime, time part included; a value holding only a date is still
        ''' written with a 00:00:00 time.
        ''' </summary>
        Private expirationField As Date
        
        ''' <summary>
        ''' Must be set True for expiration to be sent; it starts False on every new card object.
        ''' </summary>
        Private expirationFieldSpecified As Boolean
        
        ''' <summary>
        ''' Reference to a profile record; omitted when Nothing.
        ''' </summary>
        Private corporateCardProfileField As RecordRef
        
        '''<remarks/>
        Public Property embossedName() As String
            Get
                Return Me.embossedNameField
            End Get
            Set
                Me.embossedNameField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property expiration() As Date
            Get
                Return Me.expirationField
            End Get
            Set
                Me.expirationField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property expirationSpecified() As Boolean
            Get
                Return Me.expirationFieldSpecified
            End Get
            Set
                Me.expirationFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property corporateCardProfile() As RecordRef
            Get
                Return Me.corporateCardProfileField
            End Get
            Set
                Me.corporateCardProfileField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:demandplanning_2023_2.transactions.webservices.netsuite.com")>  _
    Public Class ItemSupplyPlan
        Inherits Record
        
        ''' <summary>
        ''' Top-level record in the demand-planning namespace; any members inherited from Record are
        ''' written before the ones declared here, and these follow in declaration order.
        ''' </summary>
        Private customFormField As RecordRef
        
        Private subsidiaryField As RecordRef
        
        Private locationField As RecordRef
        
        Private itemField As RecordRef
        
        Private unitsField As RecordRef
        
        ''' <summary>
        ''' Free text; Nothing leaves out the memo element.
        ''' </summary>
        Private memoField As String
        
        ''' <summary>
        ''' A single wrapper object: Nothing drops the orderList element entirely, while an empty
        ''' wrapper still writes orderList with no children and its replaceAll default applied.
        ''' </summary>
        Private orderListField As ItemSupplyPlanOrderList
        
        ''' <summary>
        ''' XmlArrayItemAttribute makes this wrapped: a customFieldList element holds one
        ''' customField element per entry, and those items sit in the core platform namespace rather
        ''' than this type's. IsNullable:=False means Nothing entries produce no element.
        ''' </summary>
        Private customFieldListField() As CustomFieldRef
        
        ''' <summary>
        ''' Both ids are XmlAttribute members, so they appear as attributes on the record element,
        ''' and a Nothing value leaves the attribute out.
        ''' </summary>
        Private internalIdField As String
        
        Private externalIdField As String
        
        '''<remarks/>
        Public Property customForm() As RecordRef
            Get
                Return Me.customFormField
            End Get
            Set
                Me.customFormField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property subsidiary() As RecordRef
            Get
                Return Me.subsidiaryField
            End Get
            Set
                Me.subsidiaryField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property location() As RecordRef
            Get
                Return Me.locationField
            End Get
            Set
                Me.locationField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property item() As RecordRef
            Get
                Return Me.itemField
            End Get
            Set
                Me.itemField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property units() As RecordRef
            Get
                Return Me.unitsField
            End Get
            Set
                Me.unitsField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property memo() As String
            Get
                Return Me.memoField
            End Get
            Set
                Me.memoField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property orderList() As ItemSupplyPlanOrderList
            Get
                ' Returns the wrapper by reference, so adding rows through it changes this plan
                ' directly.
                Return Me.orderListField
            End Get
            Set
                Me.orderListField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlArrayItemAttribute("customField", [Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com", IsNullable:=false)>  _
        Public Property customFieldList() As CustomFieldRef()
            Get
                ' Returns the array itself; Nothing means no customFieldList element is written.
                Return Me.customFieldListField
            End Get
            Set
                Me.customFieldListField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property internalId() As String
            Get
                ' Read from the record element's internalId attribute; stays Nothing when that
                ' attribute is absent.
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
                ' Stored as given; the class does not relate externalId to internalId, and either
                ' may be set alone.
                Me.externalIdField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:demandplanning_2023_2.transactions.webservices.netsuite.com")>  _
    Public Class ItemSupplyPlanOrderList
        
        ''' <summary>
        ''' Each entry becomes one itemSupplyPlanOrder element directly inside the orderList
        ''' element, with no extra wrapper, in array order.
        ''' </summary>
        Private itemSupplyPlanOrderField() As ItemSupplyPlanOrder
        
        ''' <summary>
        ''' Defaults to True like the employee wrappers, so a serialized order list omits the
        ''' attribute unless set False.
        ''' </summary>
        Private replaceAllField As Boolean = true
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("itemSupplyPlanOrder")>  _
        Public Property itemSupplyPlanOrder() As ItemSupplyPlanOrder()
            Get
                Return Me.itemSupplyPlanOrderField
            End Get
            Set
                Me.itemSupplyPlanOrderField = value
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
                Me.replaceAllField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:demandplanning_2023_2.transactions.webservices.netsuite.com")>  _
    Public Class ItemDemandPlan
        Inherits Record
        
        ''' <summary>
        ''' Demand-plan record with the same reference and id layout as ItemSupplyPlan plus period
        ''' fields; each value-type period member (year, month, startDate, endDate, calendar type)
        ''' is sent or omitted by its own flag, independently of the others.
        ''' </summary>
        Private customFormField As RecordRef
        
        Private subsidiaryField As RecordRef
        
        Private locationField As RecordRef
        
        Private itemField As RecordRef
        
        Private unitsField As RecordRef
        
        Private memoField As String
        
        ''' <summary>
        ''' Long written as xs:long; meaningful only when yearSpecified is True.
        ''' </summary>
        Private yearField As Long
        
        ''' <summary>
        ''' Starts False, so a new plan omits year even after yearField is assigned.
        ''' </summary>
        Private yearFieldSpecified As Boolean
        
        ''' <summary>
        ''' month keeps its type's default value until assigned; setting monthSpecified True without
        ''' assigning month sends that default.
        ''' </summary>
        Private monthField As DemandPlanMonth
        
        ''' <summary>
        ''' Controls whether a month element is written; read as True only when the message carried
        ''' one.
        ''' </summary>
        Private monthFieldSpecified As Boolean
        
        ''' <summary>
        ''' Plan start as xs:dateTime; Date.MinValue when never set or not received.
        ''' </summary>
        Private startDateField As Date
        
        ''' <summary>
        ''' Flag for startDate; nothing here requires it to be set together with endDateSpecified.
        ''' </summary>
        Private startDateFieldSpecified As Boolean
        
        ''' <summary>
        ''' The class does not check that endDate falls on or after startDate.
        ''' </summary>
        Private endDateField As Date
        
        Private endDateFieldSpecified As Boolean
        
        ''' <summary>
        ''' Calendar type value with its own presence flag, handled the same way as month.
        ''' </summary>
        Private demandPlanCalendarTypeField As DemandPlanCalendarType
        
        Private demandPlanCalendarTypeFieldSpecified As Boolean
        
        ''' <summary>
        ''' Reference to the matrix wrapper; Nothing omits the demandPlanMatrix element.
        ''' </summary>
        Private demandPlanMatrixField As DemandPlanMatrix
        
        Private customFieldListField() As CustomFieldRef
        
        Private internalIdField As String
        
        Private externalIdField As String
        
        '''<remarks/>
        Public Property customForm() As RecordRef
            Get
                Return Me.customFormField
            End Get
            Set
                Me.customFormField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property subsidiary() As RecordRef
            Get
                Return Me.subsidiaryField
            End Get
            Set
                Me.subsidiaryField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property location() As RecordRef
            Get
                Return Me.locationField
            End Get
            Set
                Me.locationField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property item() As RecordRef
            Get
                Return Me.itemField
            End Get
            Set
                Me.itemField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property units() As RecordRef
            Get
                Return Me.unitsField
            End Get
            Set
                Me.unitsField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property memo() As String
            Get
                Return Me.memoField
            End Get
            Set
                Me.memoField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property year() As Long
            Get
                Return Me.yearField
            End Get
            Set
                ' Any Long is accepted, including zero or negative values; no range check is
                ' applied here.
                Me.yearField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property yearSpecified() As Boolean
            Get
                Return Me.yearFieldSpecified
            End Get
            Set
                Me.yearFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property month() As DemandPlanMonth
            Get
                Return Me.monthField
            End Get
            Set
                ' Assigning month does not set monthSpecified; both must be set to send it.
                Me.monthField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property monthSpecified() As Boolean
            Get
                Return Me.monthFieldSpecified
            End Get
            Set
                Me.monthFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property startDate() As Date
            Get
                Return Me.startDateField
            End Get
            Set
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
                Me.startDateFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property endDate() As Date
            Get
                Return Me.endDateField
            End Get
            Set
                Me.endDateField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property endDateSpecified() As Boolean
            Get
                Return Me.endDateFieldSpecified
            End Get
            Set
                Me.endDateFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property demandPlanCalendarType() As DemandPlanCalendarType
            Get
                Return Me.demandPlanCalendarTypeField
            End Get
            Set
                ' Assigning the calendar type alone has no effect on the XML until
                ' demandPlanCalendarTypeSpecified is True.
                Me.demandPlanCalendarTypeField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property demandPlanCalendarTypeSpecified() As Boolean
            Get
                Return Me.demandPlanCalendarTypeFieldSpecified
            End Get
            Set
                Me.demandPlanCalendarTypeFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property demandPlanMatrix() As DemandPlanMatrix
            Get
                Return Me.demandPlanMatrixField
            End Get
            Set
                ' The matrix object is shared by reference with the caller.
                Me.demandPlanMatrixField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlArrayItemAttribute("customField", [Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com", IsNullable:=false)>  _
        Public Property customFieldList() As CustomFieldRef()
            Get
                Return Me.customFieldListField
            End Get
            Set
                Me.customFieldListField = value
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
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:demandplanning_2023_2.transactions.webservices.netsuite.com")>  _
    Public Class DemandPlanMatrix
        
        ''' <summary>
        ''' Each entry becomes one demandPlan element directly under the matrix element.
        ''' </summary>
        Private demandPlanField() As DemandPlan
        
        ''' <summary>
        ''' Unlike every other wrapper in this file, this one defaults to False, and
        ''' DefaultValue(False) matches it, so only replaceAll = True is written and a reader
        ''' finding no attribute keeps False.
        ''' </summary>
        Private replaceAllField As Boolean = false
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("demandPlan")>  _
        Public Property demandPlan() As DemandPlan()
            Get
                Return Me.demandPlanField
            End Get
            Set
                Me.demandPlanField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute(),  _
         System.ComponentModel.DefaultValueAttribute(false)>  _
        Public Property replaceAll() As Boolean
            Get
                Return Me.replaceAllField
            End Get
            Set
                ' Setting True here makes the serialized matrix carry replaceAll="true"; leaving
                ' it alone writes no attribute.
                Me.replaceAllField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:demandplanning_2023_2.transactions.webservices.netsuite.com")>  _
    Public Class DemandPlan
        
        ''' <summary>
        ''' startDate has no Specified partner, so it is always written, even when never assigned,
        ''' in which case Date.MinValue goes out as 0001-01-01T00:00:00.
        ''' </summary>
        Private startDateField As Date
        
        ''' <summary>
        ''' Unlike startDate, endDate is optional and governed by endDateFieldSpecified.
        ''' </summary>
        Private endDateField As Date
        
        Private endDateFieldSpecified As Boolean
        
        ''' <summary>
        ''' Double sent only when calculatedQuantitySpecified is True; an absent element reads back
        ''' as 0.0.
        ''' </summary>
        Private calculatedQuantityField As Double
        
        Private calculatedQuantityFieldSpecified As Boolean
        
        ''' <summary>
        ''' Wrapped array: XmlArrayItemAttribute with no namespace puts each periodDemandPlan item
        ''' in this type's namespace inside a periodDemandPlanList element; Nothing entries are
        ''' skipped because IsNullable is False.
        ''' </summary>
        Private periodDemandPlanListField() As PeriodDemandPlan
        
        '''<remarks/>
        Public Property startDate() As Date
            Get
                ' On read, a missing startDate element leaves this at Date.MinValue, with no flag
                ' to tell that apart from a real value.
                Return Me.startDateField
            End Get
            Set
                Me.startDateField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property endDate() As Date
            Get
                Return Me.endDateField
            End Get
            Set
                Me.endDateField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property endDateSpecified() As Boolean
            Get
                Return Me.endDateFieldSpecified
            End Get
            Set
                ' Set True whenever endDate is meant to be sent; it starts False on every new row.
                Me.endDateFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property calculatedQuantity() As Double
            Get
                Return Me.calculatedQuantityField
            End Get
            Set
                ' Stored exactly as given; no calculation happens in this class despite the name.
                Me.calculatedQuantityField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property calculatedQuantitySpecified() As Boolean
            Get
                Return Me.calculatedQuantityFieldSpecified
            End Get
            Set
                Me.calculatedQuantityFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlArrayItemAttribute("periodDemandPlan", IsNullable:=false)>  _
        Public Property periodDemandPlanList() As PeriodDemandPlan()
            Get
                Return Me.periodDemandPlanListField
            End Get
            Set
                ' Keeps the caller's array; Nothing omits the periodDemandPlanList element
                ' entirely.
                Me.periodDemandPlanListField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:demandplanning_2023_2.transactions.webservices.netsuite.com")>  _
    Public Class PeriodDemandPlan
        
        ''' <summary>
        ''' No Specified partner, so quantity is always written; an unset value goes out as 0.
        ''' </summary>
        Private quantityField As Double
        
        ''' <summary>
        ''' Optional day value; written only when dayOfTheWeekSpecified is True.
        ''' </summary>
        Private dayOfTheWeekField As DayOfTheWeek
        
        ''' <summary>
        ''' Starts False, so a period row with only quantity set writes just the quantity element.
        ''' </summary>
        Private dayOfTheWeekFieldSpecified As Boolean
        
        '''<remarks/>
        Public Property quantity() As Double
            Get
                Return Me.quantityField
            End Get
            Set
                ' Any Double is stored as given, negatives and fractions included.
                Me.quantityField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property dayOfTheWeek() As DayOfTheWeek
            Get
                Return Me.dayOfTheWeekField
            End Get
            Set
                ' Assigning the day does not set its flag; set dayOfTheWeekSpecified True as well
                ' to send it.
                Me.dayOfTheWeekField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property dayOfTheWeekSpecified() As Boolean
            Get
                Return Me.dayOfTheWeekFieldSpecified
            End Get
            Set
                Me.dayOfTheWeekFieldSpecified = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:scheduling_2023_2.activities.webservices.netsuite.com")>  _
    Public Class ResourceAllocation
        Inherits Record
        
        ''' <summary>
        ''' Top-level record in the scheduling namespace. No XmlElementAttribute renames members, so
        ''' each element name is exactly the property name, including the lowercase b in
        ''' requestedby; renaming a property changes the XML.
        ''' </summary>
        Private requestedbyField As RecordRef
        
        ''' <summary>
        ''' Approval status value paired with approvalStatusFieldSpecified; left out of new objects
        ''' until that flag is set.
        ''' </summary>
        Private approvalStatusField As ResourceAllocationApprovalStatus
        
        Private approvalStatusFieldSpecified As Boolean
        
        ''' <summary>
        ''' nextApprover, allocationResource and project are references, each omitted when Nothing.
        ''' </summary>
        Private nextApproverField As RecordRef
        
        Private allocationResourceField As RecordRef
        
        Private projectField As RecordRef
        
        ''' <summary>
        ''' Free text; Nothing omits the notes element.
        ''' </summary>
        Private notesField As String
        
        ''' <summary>
        ''' Start and end dates each have their own flag; nothing here checks their order or
        ''' requires both.
        ''' </summary>
        Private startDateField As Date
        
        Private startDateFieldSpecified As Boolean
        
        Private endDateField As Date
        
        Private endDateFieldSpecified As Boolean
        
        ''' <summary>
        ''' allocationAmount, allocationUnit, numberHours and percentOfTime each have an independent
        ''' flag and none is derived from another, e.g. numberHours = 8 with percentOfTime left
        ''' unspecified sends only numberHours.
        ''' </summary>
        Private allocationAmountField As Double
        
        Private allocationAmountFieldSpecified As Boolean
        
        ''' <summary>
        ''' Unit value for allocationAmount, sent only when allocationUnitSpecified is True; the
        ''' class does not tie it to allocationAmountSpecified.
        ''' </summary>
        Private allocationUnitField As ResourceAllocationAllocationUnit
        
        Private allocationUnitFieldSpecified As Boolean
        
        Private numberHoursField As Double
        
        Private numberHoursFieldSpecified As Boolean
        
        ''' <summary>
        ''' Double taken as given, with no range check.
        ''' </summary>
        Private percentOfTimeField As Double
        
        Private percentOfTimeFieldSpecified As Boolean
        
        ''' <summary>
        ''' Reference fields near the end are written after the numeric ones, following declaration
        ''' order.
        ''' </summary>
        Private allocationTypeField As RecordRef
        
        Private customFormField As RecordRef
        
        ''' <summary>
        ''' Wrapped the same way as the other customFieldList members: customField items in the core
        ''' platform namespace, Nothing entries skipped.
        ''' </summary>
        Private customFieldListField() As CustomFieldRef
        
        ''' <summary>
        ''' Written as an attribute on the resourceAllocation element; Nothing omits it.
        ''' </summary>
        Private internalIdField As String
        
        Private externalIdField As String
        
        '''<remarks/>
        Public Property requestedby() As RecordRef
            Get
                Return Me.requestedbyField
            End Get
            Set
                Me.requestedbyField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property approvalStatus() As ResourceAllocationApprovalStatus
            Get
                Return Me.approvalStatusField
            End Get
            Set
                ' Assigning approvalStatus leaves approvalStatusSpecified unchanged; both are
                ' needed to send a status.
                Me.approvalStatusField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property approvalStatusSpecified() As Boolean
            Get
                Return Me.approvalStatusFieldSpecified
            End Get
            Set
                Me.approvalStatusFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property nextApprover() As RecordRef
            Get
                Return Me.nextApproverField
            End Get
            Set
                Me.nextApproverField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property allocationResource() As RecordRef
            Get
                Return Me.allocationResourceField
            End Get
            Set
                Me.allocationResourceField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property project() As RecordRef
            Get
                Return Me.projectField
            End Get
            Set
                Me.projectField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property notes() As String
            Get
                Return Me.notesField
            End Get
            Set
                Me.notesField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property startDate() As Date
            Get
                Return Me.startDateField
            End Get
            Set
                ' Stored as given; the Date's Kind decides whether a zone designator is written.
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
                Me.startDateFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property endDate() As Date
            Get
                Return Me.endDateField
            End Get
            Set
                Me.endDateField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property endDateSpecified() As Boolean
            Get
                Return Me.endDateFieldSpecified
            End Get
            Set
                Me.endDateFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property allocationAmount() As Double
            Get
                Return Me.allocationAmountField
            End Get
            Set
                ' Set allocationAmountSpecified True as well, or the amount is not serialized.
                Me.allocationAmountField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property allocationAmountSpecified() As Boolean
            Get
                Return Me.allocationAmountFieldSpecified
            End Get
            Set
                Me.allocationAmountFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property allocationUnit() As ResourceAllocationAllocationUnit
            Get
                Return Me.allocationUnitField
            End Get
            Set
                Me.allocationUnitField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property allocationUnitSpecified() As Boolean
            Get
                Return Me.allocationUnitFieldSpecified
            End Get
            Set
                Me.allocationUnitFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property numberHours() As Double
            Get
                Return Me.numberHoursField
            End Get
            Set
                ' Hours are kept as a Double, so fractional values such as 7.5 are sent as
                ' written.
                Me.numberHoursField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property numberHoursSpecified() As Boolean
            Get
                Return Me.numberHoursFieldSpecified
            End Get
            Set
                Me.numberHoursFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property percentOfTime() As Double
            Get
                Return Me.percentOfTimeField
            End Get
            Set
                ' Only this field and its flag are touched; numberHours and allocationAmount stay
                ' as they were.
                Me.percentOfTimeField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property percentOfTimeSpecified() As Boolean
            Get
                Return Me.percentOfTimeFieldSpecified
            End Get
            Set
                Me.percentOfTimeFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property allocationType() As RecordRef
            Get
                Return Me.allocationTypeField
            End Get
            Set
                Me.allocationTypeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property customForm() As RecordRef
            Get
                Return Me.customFormField
            End Get
            Set
                Me.customFormField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlArrayItemAttribute("customField", [Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com", IsNullable:=false)>  _
        Public Property customFieldList() As CustomFieldRef()
            Get
                Return Me.customFieldListField
            End Get
            Set
                ' The caller's array is kept without copying.
                Me.customFieldListField = value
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
                ' Stored as given with no format check.
                Me.externalIdField = value
            End Set
        End Property
    End Class
    
End Namespace
