' Defines plain data classes that XmlSerializer maps to and from employee sublist XML in the
' urn:employees_2023_2 lists namespace. Each ...List class pairs an array of row objects with a
' replaceAll attribute that defaults to True, and the rows are written as repeated sibling
' elements. Row classes such as EmployeeRates, EmployeeAccruedTime and EmployeeDirectDeposit hold
' one field per element. Each value-typed field in a row class has a ...Specified partner that the
' serializer checks before writing the element and sets when reading it. No getter or setter
' validates, converts or cross-checks anything, so limits and consistency between fields are the
' caller's concern.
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
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:employees_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class EmployeeSubscriptionsList
        
        ''' <summary>
        ''' Row array for the subscriptions sublist. The property carries
        ''' XmlElement("subscriptions") instead of XmlArray, so each entry becomes its own
        ''' &lt;subscriptions&gt; element directly inside the list element, with no extra wrapper.
        ''' Array order is document order, and Nothing produces no row elements.
        ''' </summary>
        Private subscriptionsField() As EmployeeSubscriptions
        
        ''' <summary>
        ''' Starts True to agree with DefaultValue(True) on replaceAll. The serializer leaves out an
        ''' attribute whose value equals its DefaultValue, so a new list sends no replaceAll
        ''' attribute. When reading, a missing attribute leaves this field True. Absent and True are
        ''' therefore the same state, and only False ever appears in the XML.
        ''' </summary>
        Private replaceAllField As Boolean = true
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("subscriptions")>  _
        Public Property subscriptions() As EmployeeSubscriptions()
            Get
                Return Me.subscriptionsField
            End Get
            Set
                ' Stores the caller's array reference, not a copy. Changes made later to that
                ' array's elements through the caller's variable are visible here and will be
                ' serialized.
                Me.subscriptionsField = value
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
                ' Example: after replaceAll = False the list element carries replaceAll="false".
                ' Setting it back to True makes the attribute vanish again rather than writing
                ' replaceAll="true".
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
    Partial Public Class EmployeeSubscriptions
        
        ''' <summary>
        ''' Row for one subscription setting. Neither String member here has a Specified partner,
        ''' because a String can be Nothing and the serializer skips a Nothing string. Nothing
        ''' therefore means the element is not sent.
        ''' </summary>
        Private subscribedField As String
        
        ''' <summary>
        ''' Kept exactly as assigned; nothing here checks the text against any set of allowed values
        ''' before it is serialized.
        ''' </summary>
        Private subscriptionField As String
        
        ''' <summary>
        ''' Date is a value type and cannot be Nothing, so an unset date would look like Date's
        ''' default value and still be written. lastModifiedDateFieldSpecified is what separates "no
        ''' date" from a real one.
        ''' </summary>
        Private lastModifiedDateField As Date
        
        ''' <summary>
        ''' Flag read by the serializer. False suppresses the lastModifiedDate element even if a
        ''' date was stored, and True writes the element even if the date is still the default. When
        ''' reading, it becomes True only if the element was present, so check it before trusting
        ''' lastModifiedDate.
        ''' </summary>
        Private lastModifiedDateFieldSpecified As Boolean
        
        '''<remarks/>
        Public Property subscribed() As String
            Get
                Return Me.subscribedField
            End Get
            Set
                Me.subscribedField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property subscription() As String
            Get
                Return Me.subscriptionField
            End Get
            Set
                Me.subscriptionField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property lastModifiedDate() As Date
            Get
                Return Me.lastModifiedDateField
            End Get
            Set
                ' Assigning a date leaves lastModifiedDateSpecified unchanged. Callers must also
                ' set the flag True, or the date is dropped when the object is serialized.
                Me.lastModifiedDateField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property lastModifiedDateSpecified() As Boolean
            Get
                ' XmlIgnore keeps the flag itself out of the XML. The serializer finds it purely
                ' by name, the member name followed by Specified, so renaming either property
                ' without the other breaks the pairing without any compile error.
                Return Me.lastModifiedDateFieldSpecified
            End Get
            Set
                Me.lastModifiedDateFieldSpecified = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:employees_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class EmployeeRatesList
        
        ''' <summary>
        ''' Rate rows, written as repeated &lt;employeeRates&gt; elements directly under the list
        ''' element in array order.
        ''' </summary>
        Private employeeRatesField() As EmployeeRates
        
        ''' <summary>
        ''' Nothing links this flag to the row array. A list whose employeeRates is Nothing and
        ''' whose replaceAll is True still serializes, as an element with neither rows nor
        ''' attribute.
        ''' </summary>
        Private replaceAllField As Boolean = true
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("employeeRates")>  _
        Public Property employeeRates() As EmployeeRates()
            Get
                Return Me.employeeRatesField
            End Get
            Set
                Me.employeeRatesField = value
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
    Partial Public Class EmployeeRates
        
        ''' <summary>
        ''' Row pairing a RecordRef with a Double rate. entityCurrency has no Specified flag, so it
        ''' is written or left out depending only on whether it is Nothing.
        ''' </summary>
        Private entityCurrencyField As RecordRef
        
        ''' <summary>
        ''' A Double defaults to 0, which is also a usable number, so the stored value alone cannot
        ''' tell whether a rate was supplied; rateFieldSpecified carries that.
        ''' </summary>
        Private rateField As Double
        
        ''' <summary>
        ''' Example: rate = 25.5 with this flag False writes no &lt;rate&gt; element at all, and
        ''' with the flag True it writes &lt;rate&gt;25.5&lt;/rate&gt;. Leaving rate at 0 with the
        ''' flag True sends an explicit zero, which differs from sending nothing.
        ''' </summary>
        Private rateFieldSpecified As Boolean
        
        '''<remarks/>
        Public Property entityCurrency() As RecordRef
            Get
                Return Me.entityCurrencyField
            End Get
            Set
                Me.entityCurrencyField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property rate() As Double
            Get
                Return Me.rateField
            End Get
            Set
                Me.rateField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property rateSpecified() As Boolean
            Get
                Return Me.rateFieldSpecified
            End Get
            Set
                ' The two setters are independent and may run in either order, but both must have
                ' run before serialization for a rate to be sent. After deserialization this reads
                ' True only if a <rate> element was present.
                Me.rateFieldSpecified = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:employees_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class EmployeeAddressbookList
        
        ''' <summary>
        ''' Address book rows, written as repeated &lt;addressbook&gt; elements in array order, with
        ''' no wrapper element.
        ''' </summary>
        Private addressbookField() As EmployeeAddressbook
        
        ''' <summary>
        ''' Same True start as the other list wrappers, so a newly built address book list carries
        ''' no replaceAll attribute until it is set False.
        ''' </summary>
        Private replaceAllField As Boolean = true
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("addressbook")>  _
        Public Property addressbook() As EmployeeAddressbook()
            Get
                Return Me.addressbookField
            End Get
            Set
                Me.addressbookField = value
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
                ' Only this setter changes the flag. Assigning a new addressbook array leaves it
                ' as it was, so a reused list object keeps an earlier False.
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
    Partial Public Class EmployeeRolesList
        
        ''' <summary>
        ''' Role rows, each written as its own &lt;roles&gt; element directly under the list
        ''' element.
        ''' </summary>
        Private rolesField() As EmployeeRoles
        
        ''' <summary>
        ''' The value travels as an attribute of the list element, not of each row, so it applies to
        ''' the whole roles array at once.
        ''' </summary>
        Private replaceAllField As Boolean = true
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("roles")>  _
        Public Property roles() As EmployeeRoles()
            Get
                Return Me.rolesField
            End Get
            Set
                Me.rolesField = value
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
    Partial Public Class EmployeeRoles
        
        ''' <summary>
        ''' The single member of a role row. Because it is a reference, a row object whose
        ''' selectedRole is Nothing still produces an empty &lt;roles&gt; element: the row is
        ''' present even though its content is not.
        ''' </summary>
        Private selectedRoleField As RecordRef
        
        '''<remarks/>
        Public Property selectedRole() As RecordRef
            Get
                Return Me.selectedRoleField
            End Get
            Set
                Me.selectedRoleField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:employees_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class EmployeeHrEducationList
        
        ''' <summary>
        ''' Education rows, serialized as repeated &lt;employeeHrEducation&gt; elements.
        ''' </summary>
        Private employeeHrEducationField() As EmployeeHrEducation
        
        ''' <summary>
        ''' True on construction. When the XML omits replaceAll, deserialization leaves the field at
        ''' this value.
        ''' </summary>
        Private replaceAllField As Boolean = true
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("employeeHrEducation")>  _
        Public Property employeeHrEducation() As EmployeeHrEducation()
            Get
                Return Me.employeeHrEducationField
            End Get
            Set
                Me.employeeHrEducationField = value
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
    Partial Public Class EmployeeHrEducation
        
        ''' <summary>
        ''' Row with two reference members (education and degree) that are omitted when Nothing. Its
        ''' one Date member needs degreeDateFieldSpecified to be omitted.
        ''' </summary>
        Private educationField As RecordRef
        
        ''' <summary>
        ''' Free text; this class enforces no format or length.
        ''' </summary>
        Private degreeField As String
        
        ''' <summary>
        ''' Date's default only counts as "unset" because the flag below is False. Do not rely on
        ''' the date value itself to detect absence.
        ''' </summary>
        Private degreeDateField As Date
        
        ''' <summary>
        ''' False keeps &lt;degreeDate&gt; out of the output; deserialization sets it True when the
        ''' element was read.
        ''' </summary>
        Private degreeDateFieldSpecified As Boolean
        
        '''<remarks/>
        Public Property education() As RecordRef
            Get
                Return Me.educationField
            End Get
            Set
                Me.educationField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property degree() As String
            Get
                Return Me.degreeField
            End Get
            Set
                Me.degreeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property degreeDate() As Date
            Get
                Return Me.degreeDateField
            End Get
            Set
                Me.degreeDateField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property degreeDateSpecified() As Boolean
            Get
                Return Me.degreeDateFieldSpecified
            End Get
            Set
                ' Setting this True while degreeDate still holds the default sends that default
                ' date as a real value. Assign the date before or alongside the flag.
                Me.degreeDateFieldSpecified = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:employees_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class EmployeeAccruedTimeList
        
        ''' <summary>
        ''' Accrued time rows, each written as a separate &lt;employeeAccruedTime&gt; element in
        ''' array order.
        ''' </summary>
        Private employeeAccruedTimeField() As EmployeeAccruedTime
        
        ''' <summary>
        ''' True initial value, so replaceAll appears on this list only after it is set False.
        ''' </summary>
        Private replaceAllField As Boolean = true
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("employeeAccruedTime")>  _
        Public Property employeeAccruedTime() As EmployeeAccruedTime()
            Get
                Return Me.employeeAccruedTimeField
            End Get
            Set
                Me.employeeAccruedTimeField = value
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
    Partial Public Class EmployeeAccruedTime
        
        ''' <summary>
        ''' Row with one reference member and nine value-typed members, each value member paired
        ''' with its own Specified flag. Any subset of members can be sent, and members whose flag
        ''' is False are left out of the XML entirely.
        ''' </summary>
        Private payrollItemField As RecordRef
        
        ''' <summary>
        ''' Stored as a Double with no rounding or sign check. The class accepts negative hours, or
        ''' a value above maximumAccruedHours, without complaint.
        ''' </summary>
        Private accruedHoursField As Double
        
        ''' <summary>
        ''' Example: accruedHours = 40 with this flag False sends nothing, while True sends
        ''' &lt;accruedHours&gt;40&lt;/accruedHours&gt;.
        ''' </summary>
        Private accruedHoursFieldSpecified As Boolean
        
        ''' <summary>
        ''' Independent of accruedHours and monetaryRate; setting one does not set or clear the
        ''' others or their flags.
        ''' </summary>
        Private accrualRateField As Double
        
        Private accrualRateFieldSpecified As Boolean
        
        ''' <summary>
        ''' Same value-plus-flag pattern: 0 with monetaryRateFieldSpecified True is sent as an
        ''' explicit zero.
        ''' </summary>
        Private monetaryRateField As Double
        
        Private monetaryRateFieldSpecified As Boolean
        
        ''' <summary>
        ''' With its flag, this Boolean has three states: flag False sends nothing, and flag True
        ''' sends true or false. An unset flag is therefore not the same as sending false.
        ''' </summary>
        Private resetAccruedHoursAtYearEndField As Boolean
        
        Private resetAccruedHoursAtYearEndFieldSpecified As Boolean
        
        ''' <summary>
        ''' An unassigned enum field holds its zero value, so accrualMethodFieldSpecified is what
        ''' keeps an unchosen method out of the XML.
        ''' </summary>
        Private accrualMethodField As EmployeeAccruedTimeAccrualMethod
        
        Private accrualMethodFieldSpecified As Boolean
        
        ''' <summary>
        ''' No relation to accruedHours is enforced. For example, accruedHours = 50 and
        ''' maximumAccruedHours = 40 are both stored and sent as given.
        ''' </summary>
        Private maximumAccruedHoursField As Double
        
        Private maximumAccruedHoursFieldSpecified As Boolean
        
        ''' <summary>
        ''' Three-state like resetAccruedHoursAtYearEnd: flag False omits &lt;inactive&gt;, and flag
        ''' True writes the current true or false.
        ''' </summary>
        Private inactiveField As Boolean
        
        Private inactiveFieldSpecified As Boolean
        
        ''' <summary>
        ''' Effective and expiration dates are independent fields with independent flags, and
        ''' nothing checks that expirationDate is later than effectiveDate.
        ''' </summary>
        Private effectiveDateField As Date
        
        Private effectiveDateFieldSpecified As Boolean
        
        ''' <summary>
        ''' An expiration date can be sent on its own. Set expirationDateFieldSpecified True and
        ''' leave effectiveDateFieldSpecified False, and only &lt;expirationDate&gt; is written.
        ''' </summary>
        Private expirationDateField As Date
        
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
        Public Property accruedHours() As Double
            Get
                Return Me.accruedHoursField
            End Get
            Set
                Me.accruedHoursField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property accruedHoursSpecified() As Boolean
            Get
                Return Me.accruedHoursFieldSpecified
            End Get
            Set
                Me.accruedHoursFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property accrualRate() As Double
            Get
                Return Me.accrualRateField
            End Get
            Set
                Me.accrualRateField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property accrualRateSpecified() As Boolean
            Get
                Return Me.accrualRateFieldSpecified
            End Get
            Set
                Me.accrualRateFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property monetaryRate() As Double
            Get
                Return Me.monetaryRateField
            End Get
            Set
                Me.monetaryRateField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property monetaryRateSpecified() As Boolean
            Get
                Return Me.monetaryRateFieldSpecified
            End Get
            Set
                Me.monetaryRateFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property resetAccruedHoursAtYearEnd() As Boolean
            Get
                Return Me.resetAccruedHoursAtYearEndField
            End Get
            Set
                Me.resetAccruedHoursAtYearEndField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property resetAccruedHoursAtYearEndSpecified() As Boolean
            Get
                Return Me.resetAccruedHoursAtYearEndFieldSpecified
            End Get
            Set
                Me.resetAccruedHoursAtYearEndFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property accrualMethod() As EmployeeAccruedTimeAccrualMethod
            Get
                Return Me.accrualMethodField
            End Get
            Set
                ' Stores the enum value as given. A number matching no declared member is not
                ' rejected here; the serializer rejects it at write time instead.
                Me.accrualMethodField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property accrualMethodSpecified() As Boolean
            Get
                Return Me.accrualMethodFieldSpecified
            End Get
            Set
                Me.accrualMethodFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property maximumAccruedHours() As Double
            Get
                Return Me.maximumAccruedHoursField
            End Get
            Set
                Me.maximumAccruedHoursField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property maximumAccruedHoursSpecified() As Boolean
            Get
                Return Me.maximumAccruedHoursFieldSpecified
            End Get
            Set
                Me.maximumAccruedHoursFieldSpecified = value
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
                Return Me.effectiveDateField
            End Get
            Set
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
    Partial Public Class EmployeeDirectDepositList
        
        ''' <summary>
        ''' Direct deposit rows, written as repeated &lt;employeeDirectDeposit&gt; elements in array
        ''' order.
        ''' </summary>
        Private employeeDirectDepositField() As EmployeeDirectDeposit
        
        ''' <summary>
        ''' Starts True; only an explicit False reaches the XML.
        ''' </summary>
        Private replaceAllField As Boolean = true
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("employeeDirectDeposit")>  _
        Public Property employeeDirectDeposit() As EmployeeDirectDeposit()
            Get
                Return Me.employeeDirectDepositField
            End Get
            Set
                Me.employeeDirectDepositField = value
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
    Partial Public Class EmployeeDirectDeposit
        
        ''' <summary>
        ''' Long id with a Specified partner. Because 0 is a valid Long, idFieldSpecified False is
        ''' what marks a row with no id to send.
        ''' </summary>
        Private idField As Long
        
        ''' <summary>
        ''' Example: id = 12 with this flag True writes &lt;id&gt;12&lt;/id&gt;. Leaving the flag
        ''' False omits the element even though idField still holds 12.
        ''' </summary>
        Private idFieldSpecified As Boolean
        
        ''' <summary>
        ''' Each of the three account Booleans (netAccount, savingsAccount, accountPrenoted) carries
        ''' its own flag. Any of them can be sent as false, as true, or not at all, independently of
        ''' the others.
        ''' </summary>
        Private netAccountField As Boolean
        
        Private netAccountFieldSpecified As Boolean
        
        Private savingsAccountField As Boolean
        
        Private savingsAccountFieldSpecified As Boolean
        
        Private accountPrenotedField As Boolean
        
        Private accountPrenotedFieldSpecified As Boolean
        
        ''' <summary>
        ''' Enum status with a flag; its unassigned zero value is sent only if
        ''' accountStatusFieldSpecified is set True.
        ''' </summary>
        Private accountStatusField As EmployeeDirectDepositAccountStatus
        
        Private accountStatusFieldSpecified As Boolean
        
        ''' <summary>
        ''' The five bank text members are Strings without flags. Each is written when non-Nothing
        ''' and skipped when Nothing, and none is validated here.
        ''' </summary>
        Private bankNameField As String
        
        Private bankIdField As String
        
        Private bankNumberField As String
        
        Private bankRoutingNumberField As String
        
        ''' <summary>
        ''' Held as a String, so leading zeros and the exact characters assigned reach the XML
        ''' unchanged rather than passing through a numeric type.
        ''' </summary>
        Private bankAccountNumberField As String
        
        ''' <summary>
        ''' Double amount with a flag. No rounding to currency precision happens here, so a value
        ''' such as 100.125 is serialized with all its digits.
        ''' </summary>
        Private amountField As Double
        
        Private amountFieldSpecified As Boolean
        
        ''' <summary>
        ''' Three-state Boolean: inactiveFieldSpecified decides whether &lt;inactive&gt; is written
        ''' at all.
        ''' </summary>
        Private inactiveField As Boolean
        
        Private inactiveFieldSpecified As Boolean
        
        '''<remarks/>
        Public Property id() As Long
            Get
                Return Me.idField
            End Get
            Set
                Me.idField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property idSpecified() As Boolean
            Get
                Return Me.idFieldSpecified
            End Get
            Set
                Me.idFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property netAccount() As Boolean
            Get
                Return Me.netAccountField
            End Get
            Set
                Me.netAccountField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property netAccountSpecified() As Boolean
            Get
                Return Me.netAccountFieldSpecified
            End Get
            Set
                Me.netAccountFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property savingsAccount() As Boolean
            Get
                Return Me.savingsAccountField
            End Get
            Set
                Me.savingsAccountField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property savingsAccountSpecified() As Boolean
            Get
                Return Me.savingsAccountFieldSpecified
            End Get
            Set
                Me.savingsAccountFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property accountPrenoted() As Boolean
            Get
                Return Me.accountPrenotedField
            End Get
            Set
                Me.accountPrenotedField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property accountPrenotedSpecified() As Boolean
            Get
                Return Me.accountPrenotedFieldSpecified
            End Get
            Set
                Me.accountPrenotedFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property accountStatus() As EmployeeDirectDepositAccountStatus
            Get
                Return Me.accountStatusField
            End Get
            Set
                Me.accountStatusField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property accountStatusSpecified() As Boolean
            Get
                Return Me.accountStatusFieldSpecified
            End Get
            Set
                Me.accountStatusFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property bankName() As String
            Get
                Return Me.bankNameField
            End Get
            Set
                Me.bankNameField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property bankId() As String
            Get
                Return Me.bankIdField
            End Get
            Set
                Me.bankIdField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property bankNumber() As String
            Get
                Return Me.bankNumberField
            End Get
            Set
                Me.bankNumberField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property bankRoutingNumber() As String
            Get
                Return Me.bankRoutingNumberField
            End Get
            Set
                Me.bankRoutingNumberField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property bankAccountNumber() As String
            Get
                Return Me.bankAccountNumberField
            End Get
            Set
                Me.bankAccountNumberField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property amount() As Double
            Get
                Return Me.amountField
            End Get
            Set
                Me.amountField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property amountSpecified() As Boolean
            Get
                Return Me.amountFieldSpecified
            End Get
            Set
                Me.amountFieldSpecified = value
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
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:employees_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class EmployeeCurrencyList
        
        ''' <summary>
        ''' Currency rows, each written as its own &lt;employeeCurrency&gt; element.
        ''' </summary>
        Private employeeCurrencyField() As EmployeeCurrency
        
        ''' <summary>
        ''' True by default and left out of the XML unless set False.
        ''' </summary>
        Private replaceAllField As Boolean = true
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("employeeCurrency")>  _
        Public Property employeeCurrency() As EmployeeCurrency()
            Get
                Return Me.employeeCurrencyField
            End Get
            Set
                Me.employeeCurrencyField = value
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
    Partial Public Class EmployeeCurrency
        
        ''' <summary>
        ''' Sole member of a currency row: a RecordRef with no flag, written only when it is not
        ''' Nothing.
        ''' </summary>
        Private currencyField As RecordRef
        
        '''<remarks/>
        Public Property currency() As RecordRef
            Get
                Return Me.currencyField
            End Get
            Set
                Me.currencyField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:employees_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class EmployeeCompanyContributionList
        
        ''' <summary>
        ''' Contribution rows, written as repeated &lt;employeeCompanyContribution&gt; elements
        ''' directly under the list element.
        ''' </summary>
        Private employeeCompanyContributionField() As EmployeeCompanyContribution
        
        ''' <summary>
        ''' Defaults to True, so a new list sends no replaceAll attribute.
        ''' </summary>
        Private replaceAllField As Boolean = true
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("employeeCompanyContribution")>  _
        Public Property employeeCompanyContribution() As EmployeeCompanyContribution()
            Get
                Return Me.employeeCompanyContributionField
            End Get
            Set
                Me.employeeCompanyContributionField = value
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
    Partial Public Class EmployeeCompanyContribution
        
        ''' <summary>
        ''' Contribution row. The reference members payrollItem and rate are sent when non-Nothing,
        ''' while limit, inactive and the two dates each depend on their own Specified flag.
        ''' </summary>
        Private payrollItemField As RecordRef
        
        ''' <summary>
        ''' Unlike the Double rate on EmployeeRates, this rate is a String. Whatever text is
        ''' assigned is sent as is, with no numeric parsing or formatting here.
        ''' </summary>
        Private rateField As String
        
        ''' <summary>
        ''' Without limitFieldSpecified, limit = 0 cannot be told apart from an unset limit. Set the
        ''' flag True to send an explicit 0.
        ''' </summary>
        Private limitField As Double
        
        Private limitFieldSpecified As Boolean
        
        ''' <summary>
        ''' Three-state through its flag: omitted, true, or false.
        ''' </summary>
        Private inactiveField As Boolean
        
        Private inactiveFieldSpecified As Boolean
        
        ''' <summary>
        ''' As on EmployeeAccruedTime, effectiveDate and expirationDate are independent. Either,
        ''' both or neither can be sent, and their order is not checked.
        ''' </summary>
        Private effectiveDateField As Date
        
        Private effectiveDateFieldSpecified As Boolean
        
        Private expirationDateField As Date
        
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
                Return Me.rateField
            End Get
            Set
                Me.rateField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property limit() As Double
            Get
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
                Return Me.effectiveDateField
            End Get
            Set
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
    Partial Public Class EmployeeEarningList
        
        ''' <summary>
        ''' Earning rows, written as repeated &lt;employeeEarning&gt; elements in array order.
        ''' </summary>
        Private employeeEarningField() As EmployeeEarning
        
        ''' <summary>
        ''' True initially; only an explicit False adds replaceAll to the output.
        ''' </summary>
        Private replaceAllField As Boolean = true
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("employeeEarning")>  _
        Public Property employeeEarning() As EmployeeEarning()
            Get
                Return Me.employeeEarningField
            End Get
            Set
                Me.employeeEarningField = value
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
    Partial Public Class EmployeeEmergencyContactList
        
        ''' <summary>
        ''' Emergency contact rows, each written as a separate &lt;employeeEmergencyContact&gt;
        ''' element with no wrapping element.
        ''' </summary>
        Private employeeEmergencyContactField() As EmployeeEmergencyContact
        
        ''' <summary>
        ''' Starts True like the other ten list wrappers in this file.
        ''' </summary>
        Private replaceAllField As Boolean = true
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("employeeEmergencyContact")>  _
        Public Property employeeEmergencyContact() As EmployeeEmergencyContact()
            Get
                Return Me.employeeEmergencyContactField
            End Get
            Set
                ' Stores the array reference as given. Replacing the array does not change
                ' replaceAll, so both must be set when building a list to send.
                Me.employeeEmergencyContactField = value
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
                ' Because this is an attribute with DefaultValue(True), a list read without the
                ' attribute and written out again also produces no attribute.
                Me.replaceAllField = value
            End Set
        End Property
    End Class
    
End Namespace
