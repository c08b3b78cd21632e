' Describes customer sublists as plain data classes that XmlSerializer maps to and from XML in the
' relationships lists namespace, with no logic beyond storing what is assigned. Each list class
' holds an array of row objects, written as repeated child elements, plus a replaceAll attribute
' on the list element. Each row class holds record references, strings and value-typed fields.
' Every value-typed field except overrideCurrencyFormat in CustomerCurrency is paired with a
' Specified flag that decides whether the element is written at all. Callers fill a row, set each
' wanted value together with its Specified flag, then place rows in a list's array before
' serializing. Option Strict Off permits implicit narrowing conversions and late binding in this
' file.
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
    ''' Every class below carries this same attribute set. Serializable allows runtime
    ''' serialization, DebuggerStepThrough makes the debugger step over the trivial accessors, and
    ''' DesignerCategory("code") opens the class in the code view. XmlType places the type in the
    ''' relationships lists namespace, so serialized elements of this type are bound to that
    ''' namespace and must match it when read back.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:relationships_2023_2.lists.webservices.netsuite.com")>  _
    Public Class CustomerSalesTeamList
        
        ''' <summary>
        ''' Has no initializer, so it is Nothing until assigned; code reading salesTeam must allow
        ''' for Nothing. Because the property is marked XmlElement, each array entry becomes its own
        ''' salesTeam element directly inside the list element, with no wrapper element. A Nothing
        ''' array and a zero-length array both write no salesTeam elements, so the two cannot be
        ''' told apart in the XML.
        ''' </summary>
        Private salesTeamField() As CustomerSalesTeam
        
        ''' <summary>
        ''' The initializer True matches the DefaultValue(True) on the property. XmlSerializer
        ''' writes the replaceAll attribute only when the value differs from that default, so a True
        ''' value produces no attribute and only False is written out. When reading, an absent
        ''' attribute leaves this initializer value in place, so missing and "true" both end up as
        ''' True.
        ''' </summary>
        Private replaceAllField As Boolean = true
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("salesTeam")>  _
        Public Property salesTeam() As CustomerSalesTeam()
            Get
                ' Hands back the stored array itself rather than a copy, so changing an element
                ' through the returned array changes this list's contents too.
                Return Me.salesTeamField
            End Get
            Set
                ' Stores the caller's array reference as is, with no check for Nothing, empty
                ' arrays or null entries; later edits to that array by the caller are seen here.
                Me.salesTeamField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute(),  _
         DefaultValueAttribute(true)>  _
        Public Property replaceAll() As Boolean
            Get
                ' Reads the stored flag; a freshly constructed list returns True because of the
                ' field initializer.
                Return Me.replaceAllField
            End Get
            Set
                ' Example: assigning False makes serialization emit replaceAll="false" on the list
                ' element; assigning True again removes the attribute from the output, since it
                ' then equals the declared default.
                Me.replaceAllField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:relationships_2023_2.lists.webservices.netsuite.com")>  _
    Public Class CustomerSalesTeam
        
        ''' <summary>
        ''' A row of the sales team sublist. The reference-typed fields employee and salesRole need
        ''' no Specified flag because XmlSerializer omits them when they are Nothing. The Boolean
        ''' and Double fields cannot be Nothing, so each has a companion flag that controls whether
        ''' it is written.
        ''' </summary>
        Private employeeField As RecordRef
        
        Private salesRoleField As RecordRef
        
        ''' <summary>
        ''' Holds the value only; whether it reaches the XML depends on isPrimaryFieldSpecified.
        ''' Because Boolean defaults to False, an unset field and an explicit False look identical
        ''' without the flag.
        ''' </summary>
        Private isPrimaryField As Boolean
        
        ''' <summary>
        ''' Example: isPrimary = False with this flag True writes an isPrimary element containing
        ''' false; with this flag False nothing is written, even if isPrimary is True.
        ''' </summary>
        Private isPrimaryFieldSpecified As Boolean
        
        ''' <summary>
        ''' Double with no range check. Example: assigning 50 to contribution but leaving
        ''' contributionSpecified False sends no contribution element, so the 50 is silently dropped
        ''' on serialization.
        ''' </summary>
        Private contributionField As Double
        
        ''' <summary>
        ''' When reading, XmlSerializer sets this flag to True when a contribution element is
        ''' present, so after deserialization it tells an explicit 0 apart from an absent element.
        ''' </summary>
        Private contributionFieldSpecified As Boolean
        
        '''<remarks/>
        Public Property employee() As RecordRef
            Get
                Return Me.employeeField
            End Get
            Set
                Me.employeeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property salesRole() As RecordRef
            Get
                Return Me.salesRoleField
            End Get
            Set
                Me.salesRoleField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property isPrimary() As Boolean
            Get
                ' Returns the raw value even when isPrimarySpecified is False, in which case it is
                ' just the Boolean default unless it was assigned.
                Return Me.isPrimaryField
            End Get
            Set
                ' Assigning here does not set isPrimarySpecified; both must be set for the value
                ' to be written.
                Me.isPrimaryField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property isPrimarySpecified() As Boolean
            Get
                ' Marked XmlIgnore, so the flag is never written as its own element or attribute;
                ' the serializer only consults it to decide about isPrimary.
                Return Me.isPrimaryFieldSpecified
            End Get
            Set
                ' Setting this to True while isPrimary was never assigned writes false, the
                ' Boolean default.
                Me.isPrimaryFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property contribution() As Double
            Get
                ' Meaningful only when contributionSpecified is True; otherwise it is 0 or
                ' whatever was last assigned without the flag.
                Return Me.contributionField
            End Get
            Set
                ' Stores the number unchanged; negatives, zero and non-finite values are all
                ' accepted here.
                Me.contributionField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property contributionSpecified() As Boolean
            Get
                Return Me.contributionFieldSpecified
            End Get
            Set
                ' Clearing this flag suppresses the contribution element without resetting the
                ' stored number.
                Me.contributionFieldSpecified = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:relationships_2023_2.lists.webservices.netsuite.com")>  _
    Public Class CustomerDownloadList
        
        ''' <summary>
        ''' Same list shape as CustomerSalesTeamList: entries become repeated download elements
        ''' inside the list element, and the field starts as Nothing.
        ''' </summary>
        Private downloadField() As CustomerDownload
        
        ''' <summary>
        ''' Initialized to True to match DefaultValue(True), so only a False value appears in the
        ''' XML as a replaceAll attribute.
        ''' </summary>
        Private replaceAllField As Boolean = true
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("download")>  _
        Public Property download() As CustomerDownload()
            Get
                ' Returns the live array reference; callers must check for Nothing before
                ' indexing.
                Return Me.downloadField
            End Get
            Set
                ' Keeps the caller's array reference without copying or validating it.
                Me.downloadField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute(),  _
         DefaultValueAttribute(true)>  _
        Public Property replaceAll() As Boolean
            Get
                ' A list deserialized from XML with no replaceAll attribute reads True here.
                Return Me.replaceAllField
            End Get
            Set
                ' Only a False assignment changes what is serialized, because True equals the
                ' declared default.
                Me.replaceAllField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:relationships_2023_2.lists.webservices.netsuite.com")>  _
    Public Class CustomerDownload
        
        ''' <summary>
        ''' A download row. file is a record reference and is omitted from the XML when Nothing.
        ''' </summary>
        Private fileField As RecordRef
        
        ''' <summary>
        ''' String with no Specified flag; Nothing leaves the licenseCode element out, while an
        ''' empty string is still written as an element.
        ''' </summary>
        Private licenseCodeField As String
        
        ''' <summary>
        ''' Long, so the value is a signed 64-bit integer; it is written only when
        ''' remainingDownloadsSpecified is True.
        ''' </summary>
        Private remainingDownloadsField As Long
        
        ''' <summary>
        ''' Example: remainingDownloads = 0 with this flag True writes 0 explicitly; with it False
        ''' the element is absent and the stored 0 carries no meaning.
        ''' </summary>
        Private remainingDownloadsFieldSpecified As Boolean
        
        ''' <summary>
        ''' Date value type; until assigned it holds Date's default value, which is written only if
        ''' expirationSpecified is set to True.
        ''' </summary>
        Private expirationField As Date
        
        ''' <summary>
        ''' Set to True by the serializer when an expiration element is read; check it before
        ''' trusting expiration.
        ''' </summary>
        Private expirationFieldSpecified As Boolean
        
        '''<remarks/>
        Public Property file() As RecordRef
            Get
                Return Me.fileField
            End Get
            Set
                Me.fileField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property licenseCode() As String
            Get
                Return Me.licenseCodeField
            End Get
            Set
                Me.licenseCodeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property remainingDownloads() As Long
            Get
                ' Returns the stored count regardless of remainingDownloadsSpecified.
                Return Me.remainingDownloadsField
            End Get
            Set
                ' Does not touch remainingDownloadsSpecified; set both for the count to be sent.
                Me.remainingDownloadsField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property remainingDownloadsSpecified() As Boolean
            Get
                Return Me.remainingDownloadsFieldSpecified
            End Get
            Set
                ' XmlIgnore keeps this flag out of the XML; it only gates the remainingDownloads
                ' element.
                Me.remainingDownloadsFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property expiration() As Date
            Get
                Return Me.expirationField
            End Get
            Set
                ' Stores the Date as given, without time zone conversion or range check.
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
                ' Clearing this flag drops the expiration element while keeping the stored Date.
                Me.expirationFieldSpecified = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:relationships_2023_2.lists.webservices.netsuite.com")>  _
    Public Class CustomerAddressbookList
        
        ''' <summary>
        ''' Array of address rows, written as repeated addressbook elements; Nothing by default, and
        ''' Nothing writes no elements, as does a zero-length array.
        ''' </summary>
        Private addressbookField() As CustomerAddressbook
        
        ''' <summary>
        ''' True by default to match DefaultValue(True); the attribute is emitted only when set to
        ''' False.
        ''' </summary>
        Private replaceAllField As Boolean = true
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("addressbook")>  _
        Public Property addressbook() As CustomerAddressbook()
            Get
                ' Returns the stored array reference directly, so edits through it affect this
                ' list.
                Return Me.addressbookField
            End Get
            Set
                ' No copy or validation; null entries in the array are stored as given.
                Me.addressbookField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute(),  _
         DefaultValueAttribute(true)>  _
        Public Property replaceAll() As Boolean
            Get
                ' Reads True for new lists and for read XML that lacks the attribute.
                Return Me.replaceAllField
            End Get
            Set
                ' Assigning False is the only way to make replaceAll appear in the serialized list
                ' element.
                Me.replaceAllField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:relationships_2023_2.lists.webservices.netsuite.com")>  _
    Public Class CustomerAddressbook
        
        ''' <summary>
        ''' An address row holding three Boolean flags, each paired with a Specified flag, plus
        ''' label, a nested Address and internalId. Each Boolean is written only when its Specified
        ''' flag is True. Example: defaultShipping = True with defaultShippingSpecified False sends
        ''' nothing for defaultShipping.
        ''' </summary>
        Private defaultShippingField As Boolean
        
        ''' <summary>
        ''' Gates defaultShipping; set by the serializer on read when the element is present.
        ''' </summary>
        Private defaultShippingFieldSpecified As Boolean
        
        ''' <summary>
        ''' Boolean default False is indistinguishable from an explicit False without
        ''' defaultBillingFieldSpecified.
        ''' </summary>
        Private defaultBillingField As Boolean
        
        Private defaultBillingFieldSpecified As Boolean
        
        ''' <summary>
        ''' Same value-plus-flag scheme as the two default flags above.
        ''' </summary>
        Private isResidentialField As Boolean
        
        Private isResidentialFieldSpecified As Boolean
        
        ''' <summary>
        ''' String; Nothing omits the label element, no Specified flag is needed.
        ''' </summary>
        Private labelField As String
        
        ''' <summary>
        ''' Nested Address object serialized as an addressbookAddress element; Nothing omits it.
        ''' </summary>
        Private addressbookAddressField As Address
        
        ''' <summary>
        ''' Has no XmlAttribute marker, so it is written as a child element named internalId, not as
        ''' an attribute; Nothing omits it.
        ''' </summary>
        Private internalIdField As String
        
        '''<remarks/>
        Public Property defaultShipping() As Boolean
            Get
                ' Returns the stored Boolean even when defaultShippingSpecified is False.
                Return Me.defaultShippingField
            End Get
            Set
                ' Does not set defaultShippingSpecified; both are needed for the value to be sent.
                Me.defaultShippingField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property defaultShippingSpecified() As Boolean
            Get
                ' XmlIgnore keeps this flag itself out of the XML.
                Return Me.defaultShippingFieldSpecified
            End Get
            Set
                ' Setting True without assigning defaultShipping writes false, the Boolean
                ' default.
                Me.defaultShippingFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property defaultBilling() As Boolean
            Get
                Return Me.defaultBillingField
            End Get
            Set
                ' Independent of defaultBillingSpecified; assign both to send the value.
                Me.defaultBillingField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property defaultBillingSpecified() As Boolean
            Get
                Return Me.defaultBillingFieldSpecified
            End Get
            Set
                ' Clearing this drops defaultBilling from the output without changing the stored
                ' Boolean.
                Me.defaultBillingFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property isResidential() As Boolean
            Get
                Return Me.isResidentialField
            End Get
            Set
                ' Independent of isResidentialSpecified; assign both to send the value.
                Me.isResidentialField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property isResidentialSpecified() As Boolean
            Get
                Return Me.isResidentialFieldSpecified
            End Get
            Set
                ' Example: isResidential = False with this flag True writes an explicit false
                ' element.
                Me.isResidentialFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property label() As String
            Get
                Return Me.labelField
            End Get
            Set
                ' Stored as given; an empty string is written as an empty label element, unlike
                ' Nothing.
                Me.labelField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property addressbookAddress() As Address
            Get
                Return Me.addressbookAddressField
            End Get
            Set
                ' Keeps the caller's Address reference without copying it.
                Me.addressbookAddressField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property internalId() As String
            Get
                Return Me.internalIdField
            End Get
            Set
                ' Stored unchanged; no format check on the identifier string.
                Me.internalIdField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:relationships_2023_2.lists.webservices.netsuite.com")>  _
    Public Class CustomerCurrencyList
        
        ''' <summary>
        ''' Array of currency rows written as repeated currency elements; starts as Nothing.
        ''' </summary>
        Private currencyField() As CustomerCurrency
        
        ''' <summary>
        ''' Matches DefaultValue(True); only replaceAll="false" is ever written.
        ''' </summary>
        Private replaceAllField As Boolean = true
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("currency")>  _
        Public Property currency() As CustomerCurrency()
            Get
                ' Returns the live array reference, which may be Nothing.
                Return Me.currencyField
            End Get
            Set
                ' Stores the caller's array reference without copying.
                Me.currencyField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute(),  _
         DefaultValueAttribute(true)>  _
        Public Property replaceAll() As Boolean
            Get
                Return Me.replaceAllField
            End Get
            Set
                ' Assigning True again removes the attribute from later serialized output.
                Me.replaceAllField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:relationships_2023_2.lists.webservices.netsuite.com")>  _
    Public Class CustomerCurrency
        
        ''' <summary>
        ''' A currency row: a record reference for the currency, eight Double amounts (plain and
        ''' consol pairs for balance, deposit balance, overdue balance and unbilled orders), a
        ''' format override Boolean, a symbol string and a placement value. Each Double and
        ''' symbolPlacement has its own Specified flag.
        ''' </summary>
        Private currencyField As RecordRef
        
        ''' <summary>
        ''' Example: balance = 0 with balanceSpecified True writes an explicit 0; with the flag
        ''' False no balance element is written at all.
        ''' </summary>
        Private balanceField As Double
        
        Private balanceFieldSpecified As Boolean
        
        ''' <summary>
        ''' Separate from balance with its own flag, so either amount can be sent without the other.
        ''' </summary>
        Private consolBalanceField As Double
        
        Private consolBalanceFieldSpecified As Boolean
        
        ''' <summary>
        ''' Written only when depositBalanceFieldSpecified is True.
        ''' </summary>
        Private depositBalanceField As Double
        
        Private depositBalanceFieldSpecified As Boolean
        
        ''' <summary>
        ''' Independent of depositBalance; each has its own Specified flag.
        ''' </summary>
        Private consolDepositBalanceField As Double
        
        Private consolDepositBalanceFieldSpecified As Boolean
        
        ''' <summary>
        ''' Written only when overdueBalanceFieldSpecified is True.
        ''' </summary>
        Private overdueBalanceField As Double
        
        Private overdueBalanceFieldSpecified As Boolean
        
        ''' <summary>
        ''' Independent of overdueBalance, gated by its own flag.
        ''' </summary>
        Private consolOverdueBalanceField As Double
        
        Private consolOverdueBalanceFieldSpecified As Boolean
        
        ''' <summary>
        ''' Written only when unbilledOrdersFieldSpecified is True.
        ''' </summary>
        Private unbilledOrdersField As Double
        
        Private unbilledOrdersFieldSpecified As Boolean
        
        ''' <summary>
        ''' Independent of unbilledOrders, gated by its own flag.
        ''' </summary>
        Private consolUnbilledOrdersField As Double
        
        Private consolUnbilledOrdersFieldSpecified As Boolean
        
        ''' <summary>
        ''' Has no Specified partner; only the value below is consulted.
        ''' </summary>
        Private overrideCurrencyFormatField As Boolean
        
        ''' <summary>
        ''' Gates overrideCurrencyFormat; unlike the amounts, the Boolean default False would
        ''' otherwise read as an explicit choice.
        ''' </summary>
        Private overrideCurrencyFormatFieldSpecified As Boolean
        
        ''' <summary>
        ''' String; Nothing omits the displaySymbol element, so it needs no Specified flag.
        ''' </summary>
        Private displaySymbolField As String
        
        ''' <summary>
        ''' Paired with symbolPlacementFieldSpecified below; the placement is written only when that
        ''' flag is True.
        ''' </summary>
        Private symbolPlacementField As CurrencySymbolPlacement
        
        Private symbolPlacementFieldSpecified As Boolean
        
        '''<remarks/>
        Public Property currency() As RecordRef
            Get
                Return Me.currencyField
            End Get
            Set
                Me.currencyField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property balance() As Double
            Get
                ' Returns the stored amount whether or not balanceSpecified is True.
                Return Me.balanceField
            End Get
            Set
                ' Stores the Double as given, with no rounding or sign check.
                Me.balanceField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property balanceSpecified() As Boolean
            Get
                Return Me.balanceFieldSpecified
            End Get
            Set
                ' XmlIgnore keeps this flag out of the XML; it only decides whether balance is
                ' written.
                Me.balanceFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property consolBalance() As Double
            Get
                Return Me.consolBalanceField
            End Get
            Set
                ' Does not set consolBalanceSpecified.
                Me.consolBalanceField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property consolBalanceSpecified() As Boolean
            Get
                Return Me.consolBalanceFieldSpecified
            End Get
            Set
                ' On read the serializer sets this True when a consolBalance element is present.
                Me.consolBalanceFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property depositBalance() As Double
            Get
                Return Me.depositBalanceField
            End Get
            Set
                ' Does not set depositBalanceSpecified.
                Me.depositBalanceField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property depositBalanceSpecified() As Boolean
            Get
                Return Me.depositBalanceFieldSpecified
            End Get
            Set
                ' Clearing this drops depositBalance from the output while keeping the stored
                ' amount.
                Me.depositBalanceFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property consolDepositBalance() As Double
            Get
                Return Me.consolDepositBalanceField
            End Get
            Set
                ' Does not set consolDepositBalanceSpecified.
                Me.consolDepositBalanceField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property consolDepositBalanceSpecified() As Boolean
            Get
                Return Me.consolDepositBalanceFieldSpecified
            End Get
            Set
                ' Gates consolDepositBalance only; the other amounts are unaffected.
                Me.consolDepositBalanceFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property overdueBalance() As Double
            Get
                Return Me.overdueBalanceField
            End Get
            Set
                ' Does not set overdueBalanceSpecified.
                Me.overdueBalanceField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property overdueBalanceSpecified() As Boolean
            Get
                Return Me.overdueBalanceFieldSpecified
            End Get
            Set
                ' Setting True without assigning overdueBalance writes 0, the Double default.
                Me.overdueBalanceFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property consolOverdueBalance() As Double
            Get
                Return Me.consolOverdueBalanceField
            End Get
            Set
                ' Does not set consolOverdueBalanceSpecified.
                Me.consolOverdueBalanceField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property consolOverdueBalanceSpecified() As Boolean
            Get
                Return Me.consolOverdueBalanceFieldSpecified
            End Get
            Set
                ' Gates consolOverdueBalance only.
                Me.consolOverdueBalanceFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property unbilledOrders() As Double
            Get
                Return Me.unbilledOrdersField
            End Get
            Set
                ' Does not set unbilledOrdersSpecified.
                Me.unbilledOrdersField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property unbilledOrdersSpecified() As Boolean
            Get
                Return Me.unbilledOrdersFieldSpecified
            End Get
            Set
                ' Clearing this drops unbilledOrders from the output.
                Me.unbilledOrdersFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property consolUnbilledOrders() As Double
            Get
                Return Me.consolUnbilledOrdersField
            End Get
            Set
                ' Does not set consolUnbilledOrdersSpecified.
                Me.consolUnbilledOrdersField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property consolUnbilledOrdersSpecified() As Boolean
            Get
                Return Me.consolUnbilledOrdersFieldSpecified
            End Get
            Set
                ' Gates consolUnbilledOrders only.
                Me.consolUnbilledOrdersFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property overrideCurrencyFormat() As Boolean
            Get
                Return Me.overrideCurrencyFormatField
            End Get
            Set
                ' Does not set overrideCurrencyFormatSpecified.
                Me.overrideCurrencyFormatField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property overrideCurrencyFormatSpecified() As Boolean
            Get
                Return Me.overrideCurrencyFormatFieldSpecified
            End Get
            Set
                ' Example: overrideCurrencyFormat = False with this flag True writes an explicit
                ' false element.
                Me.overrideCurrencyFormatFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property displaySymbol() As String
            Get
                Return Me.displaySymbolField
            End Get
            Set
                ' Stored unchanged; an empty string still produces an empty displaySymbol element.
                Me.displaySymbolField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property symbolPlacement() As CurrencySymbolPlacement
            Get
                Return Me.symbolPlacementField
            End Get
            Set
                ' Does not set symbolPlacementSpecified; assign both to send the placement.
                Me.symbolPlacementField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property symbolPlacementSpecified() As Boolean
            Get
                Return Me.symbolPlacementFieldSpecified
            End Get
            Set
                ' Clearing this omits symbolPlacement from the XML regardless of the stored value.
                Me.symbolPlacementFieldSpecified = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:relationships_2023_2.lists.webservices.netsuite.com")>  _
    Public Class CustomerCreditCardsList
        
        ''' <summary>
        ''' Array of card rows written as repeated creditCards elements; Nothing by default.
        ''' </summary>
        Private creditCardsField() As CustomerCreditCards
        
        ''' <summary>
        ''' Matches DefaultValue(True); only False is written as a replaceAll attribute.
        ''' </summary>
        Private replaceAllField As Boolean = true
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("creditCards")>  _
        Public Property creditCards() As CustomerCreditCards()
            Get
                ' Returns the stored array reference directly.
                Return Me.creditCardsField
            End Get
            Set
                ' Keeps the caller's array reference without copying.
                Me.creditCardsField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute(),  _
         DefaultValueAttribute(true)>  _
        Public Property replaceAll() As Boolean
            Get
                Return Me.replaceAllField
            End Get
            Set
                ' Only a False assignment changes the serialized list element.
                Me.replaceAllField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:relationships_2023_2.lists.webservices.netsuite.com")>  _
    Public Class CustomerCreditCards
        
        ''' <summary>
        ''' A card row with three Date fields (ccExpireDate, stateFrom, validfrom) and one Boolean
        ''' (ccDefault), each paired with a Specified flag. The strings and record references are
        ''' omitted when Nothing.
        ''' </summary>
        Private internalIdField As String
        
        Private ccNumberField As String
        
        ''' <summary>
        ''' Date default value until assigned; sent only when ccExpireDateSpecified is True.
        ''' </summary>
        Private ccExpireDateField As Date
        
        Private ccExpireDateFieldSpecified As Boolean
        
        Private ccNameField As String
        
        Private paymentMethodField As RecordRef
        
        Private cardStateField As RecordRef
        
        ''' <summary>
        ''' Paired with stateFromFieldSpecified; unset, it holds Date's default value.
        ''' </summary>
        Private stateFromField As Date
        
        Private stateFromFieldSpecified As Boolean
        
        ''' <summary>
        ''' String; Nothing omits the debitcardIssueNo element.
        ''' </summary>
        Private debitcardIssueNoField As String
        
        Private ccMemoField As String
        
        ''' <summary>
        ''' Paired with validfromFieldSpecified; written only when that flag is True.
        ''' </summary>
        Private validfromField As Date
        
        Private validfromFieldSpecified As Boolean
        
        ''' <summary>
        ''' Example: ccDefault = True but ccDefaultSpecified False sends no ccDefault element.
        ''' </summary>
        Private ccDefaultField As Boolean
        
        Private ccDefaultFieldSpecified As Boolean
        
        '''<remarks/>
        Public Property internalId() As String
            Get
                Return Me.internalIdField
            End Get
            Set
                ' Written as an internalId child element, not an attribute; Nothing omits it.
                Me.internalIdField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property ccNumber() As String
            Get
                Return Me.ccNumberField
            End Get
            Set
                ' Stores the string exactly as given, with no format or length check.
                Me.ccNumberField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property ccExpireDate() As Date
            Get
                Return Me.ccExpireDateField
            End Get
            Set
                ' Does not set ccExpireDateSpecified.
                Me.ccExpireDateField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property ccExpireDateSpecified() As Boolean
            Get
                Return Me.ccExpireDateFieldSpecified
            End Get
            Set
                ' XmlIgnore keeps this flag itself out of the XML.
                Me.ccExpireDateFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property ccName() As String
            Get
                Return Me.ccNameField
            End Get
            Set
                ' Nothing omits ccName; an empty string writes an empty element.
                Me.ccNameField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property paymentMethod() As RecordRef
            Get
                Return Me.paymentMethodField
            End Get
            Set
                ' Keeps the caller's RecordRef without copying it.
                Me.paymentMethodField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property cardState() As RecordRef
            Get
                Return Me.cardStateField
            End Get
            Set
                ' Omitted from the XML when Nothing.
                Me.cardStateField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property stateFrom() As Date
            Get
                Return Me.stateFromField
            End Get
            Set
                ' Does not set stateFromSpecified.
                Me.stateFromField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property stateFromSpecified() As Boolean
            Get
                Return Me.stateFromFieldSpecified
            End Get
            Set
                ' On read the serializer sets this True when a stateFrom element is present.
                Me.stateFromFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property debitcardIssueNo() As String
            Get
                Return Me.debitcardIssueNoField
            End Get
            Set
                ' Stored unchanged; Nothing omits the element.
                Me.debitcardIssueNoField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property ccMemo() As String
            Get
                Return Me.ccMemoField
            End Get
            Set
                ' Stored unchanged; Nothing omits the element.
                Me.ccMemoField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property validfrom() As Date
            Get
                Return Me.validfromField
            End Get
            Set
                ' Does not set validfromSpecified.
                Me.validfromField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property validfromSpecified() As Boolean
            Get
                Return Me.validfromFieldSpecified
            End Get
            Set
                ' Clearing this drops validfrom while keeping the stored Date.
                Me.validfromFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property ccDefault() As Boolean
            Get
                Return Me.ccDefaultField
            End Get
            Set
                ' Does not set ccDefaultSpecified.
                Me.ccDefaultField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property ccDefaultSpecified() As Boolean
            Get
                Return Me.ccDefaultFieldSpecified
            End Get
            Set
                ' Setting True without assigning ccDefault writes false, the Boolean default.
                Me.ccDefaultFieldSpecified = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:relationships_2023_2.lists.webservices.netsuite.com")>  _
    Public Class CustomerPartnersList
        
        ''' <summary>
        ''' Array of Partners entries written as repeated partners elements; starts as Nothing, and
        ''' Nothing writes no elements.
        ''' </summary>
        Private partnersField() As Partners
        
        ''' <summary>
        ''' Matches DefaultValue(True); only replaceAll="false" is emitted.
        ''' </summary>
        Private replaceAllField As Boolean = true
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("partners")>  _
        Public Property partners() As Partners()
            Get
                Return Me.partnersField
            End Get
            Set
                ' Stores the caller's array reference without copying.
                Me.partnersField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute(),  _
         DefaultValueAttribute(true)>  _
        Public Property replaceAll() As Boolean
            Get
                Return Me.replaceAllField
            End Get
            Set
                ' Assigning True restores the default and removes the attribute from output.
                Me.replaceAllField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:relationships_2023_2.lists.webservices.netsuite.com")>  _
    Public Class CustomerGroupPricingList
        
        ''' <summary>
        ''' Array of group pricing rows written as repeated groupPricing elements; Nothing by
        ''' default.
        ''' </summary>
        Private groupPricingField() As CustomerGroupPricing
        
        ''' <summary>
        ''' Matches DefaultValue(True); only False is written.
        ''' </summary>
        Private replaceAllField As Boolean = true
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("groupPricing")>  _
        Public Property groupPricing() As CustomerGroupPricing()
            Get
                Return Me.groupPricingField
            End Get
            Set
                ' Keeps the caller's array reference as is.
                Me.groupPricingField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute(),  _
         DefaultValueAttribute(true)>  _
        Public Property replaceAll() As Boolean
            Get
                Return Me.replaceAllField
            End Get
            Set
                ' Only a False assignment shows up in the XML.
                Me.replaceAllField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:relationships_2023_2.lists.webservices.netsuite.com")>  _
    Public Class CustomerGroupPricing
        
        ''' <summary>
        ''' Both fields of this row are references, so neither needs a Specified flag; each is
        ''' simply omitted when Nothing.
        ''' </summary>
        Private groupField As RecordRef
        
        Private levelField As RecordRef
        
        '''<remarks/>
        Public Property group() As RecordRef
            Get
                Return Me.groupField
            End Get
            Set
                ' Keeps the caller's RecordRef without copying.
                Me.groupField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property level() As RecordRef
            Get
                Return Me.levelField
            End Get
            Set
                ' Nothing here omits the level element.
                Me.levelField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:relationships_2023_2.lists.webservices.netsuite.com")>  _
    Public Class CustomerItemPricingList
        
        ''' <summary>
        ''' Array of item pricing rows written as repeated itemPricing elements; Nothing by default.
        ''' </summary>
        Private itemPricingField() As CustomerItemPricing
        
        ''' <summary>
        ''' Matches DefaultValue(True); only replaceAll="false" is written.
        ''' </summary>
        Private replaceAllField As Boolean = true
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("itemPricing")>  _
        Public Property itemPricing() As CustomerItemPricing()
            Get
                Return Me.itemPricingField
            End Get
            Set
                ' Stores the caller's array reference without copying.
                Me.itemPricingField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute(),  _
         DefaultValueAttribute(true)>  _
        Public Property replaceAll() As Boolean
            Get
                Return Me.replaceAllField
            End Get
            Set
                ' Only a False assignment appears as an attribute.
                Me.replaceAllField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:relationships_2023_2.lists.webservices.netsuite.com")>  _
    Public Class CustomerItemPricing
        
        ''' <summary>
        ''' An item pricing row: three record references omitted when Nothing, and one Double price
        ''' gated by priceSpecified.
        ''' </summary>
        Private itemField As RecordRef
        
        Private levelField As RecordRef
        
        Private currencyField As RecordRef
        
        ''' <summary>
        ''' Example: price = 19.5 with priceSpecified False sends no price element; with the flag
        ''' True it sends 19.5.
        ''' </summary>
        Private priceField As Double
        
        Private priceFieldSpecified As Boolean
        
        '''<remarks/>
        Public Property item() As RecordRef
            Get
                Return Me.itemField
            End Get
            Set
                ' Keeps the caller's RecordRef without copying.
                Me.itemField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property level() As RecordRef
            Get
                Return Me.levelField
            End Get
            Set
                ' Nothing omits the level element.
                Me.levelField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property currency() As RecordRef
            Get
                Return Me.currencyField
            End Get
            Set
                ' Nothing omits the currency element.
                Me.currencyField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property price() As Double
            Get
                Return Me.priceField
            End Get
            Set
                ' Does not set priceSpecified; both are needed for the price to be sent.
                Me.priceField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property priceSpecified() As Boolean
            Get
                Return Me.priceFieldSpecified
            End Get
            Set
                ' Setting True without assigning price writes 0, the Double default.
                Me.priceFieldSpecified = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:relationships_2023_2.lists.webservices.netsuite.com")>  _
    Public Class CustomerTaxRegistrationList
        
        ''' <summary>
        ''' Array of tax registration rows written as repeated customerTaxRegistration elements;
        ''' Nothing by default.
        ''' </summary>
        Private customerTaxRegistrationField() As CustomerTaxRegistration
        
        ''' <summary>
        ''' Matches DefaultValue(True); only False is written as a replaceAll attribute.
        ''' </summary>
        Private replaceAllField As Boolean = true
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("customerTaxRegistration")>  _
        Public Property customerTaxRegistration() As CustomerTaxRegistration()
            Get
                Return Me.customerTaxRegistrationField
            End Get
            Set
                ' Stores the caller's array reference as is.
                Me.customerTaxRegistrationField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute(),  _
         DefaultValueAttribute(true)>  _
        Public Property replaceAll() As Boolean
            Get
                Return Me.replaceAllField
            End Get
            Set
                ' Only a False assignment changes the serialized list element.
                Me.replaceAllField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:relationships_2023_2.lists.webservices.netsuite.com")>  _
    Public Class CustomerTaxRegistration
        
        ''' <summary>
        ''' Paired with nexusCountryFieldSpecified; the country is written only when that flag is
        ''' True.
        ''' </summary>
        Private nexusCountryField As Country
        
        Private nexusCountryFieldSpecified As Boolean
        
        ''' <summary>
        ''' Record references here and below are omitted when Nothing and need no flag.
        ''' </summary>
        Private nexusField As RecordRef
        
        Private addressField As RecordRef
        
        ''' <summary>
        ''' String stored unchanged; Nothing omits the element.
        ''' </summary>
        Private taxRegistrationNumberField As String
        
        ''' <summary>
        ''' Long, so a signed 64-bit value; written only when idFieldSpecified is True.
        ''' </summary>
        Private idField As Long
        
        Private idFieldSpecified As Boolean
        
        '''<remarks/>
        Public Property nexusCountry() As Country
            Get
                Return Me.nexusCountryField
            End Get
            Set
                ' Does not set nexusCountrySpecified; assign both to send the country.
                Me.nexusCountryField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property nexusCountrySpecified() As Boolean
            Get
                Return Me.nexusCountryFieldSpecified
            End Get
            Set
                ' On read the serializer sets this True when a nexusCountry element is present.
                Me.nexusCountryFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property nexus() As RecordRef
            Get
                Return Me.nexusField
            End Get
            Set
                ' Keeps the caller's RecordRef without copying.
                Me.nexusField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property address() As RecordRef
            Get
                Return Me.addressField
            End Get
            Set
                Me.addressField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property taxRegistrationNumber() As String
            Get
                Return Me.taxRegistrationNumberField
            End Get
            Set
                ' No format check on the registration number.
                Me.taxRegistrationNumberField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property id() As Long
            Get
                Return Me.idField
            End Get
            Set
                ' Does not set idSpecified.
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
                ' Example: id = 0 with this flag True writes an explicit 0; with it False no id
                ' element is written.
                Me.idFieldSpecified = value
            End Set
        End Property
    End Class
    
End Namespace
