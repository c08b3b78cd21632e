' Plain data holders for job-related list records, which XmlSerializer turns into XML elements in
' the urn:relationships_2023_2.lists namespace and reads back from them. Each property maps
' straight onto its backing field, with no checks or conversions. The list classes each wrap an
' array of entry objects together with a replaceAll attribute, so a caller fills the entries,
' assigns the array and hands the list to the serializer. Value-typed members such as percent, the
' address flags and the card dates are paired with an XmlIgnore'd Specified flag, and that flag
' alone decides whether they are written. Reference-typed members are left out of the XML when
' they are Nothing. Instances share no state, and the only ordering need is to set a Specified
' flag whenever its value should be sent.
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
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:relationships_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class JobPercentCompleteOverride
        Inherits Object
        
        ''' <summary>
        ''' RecordRef written as the period element. When it is left Nothing, no period element
        ''' appears in the XML.
        ''' </summary>
        Private periodField As RecordRef
        
        ''' <summary>
        ''' A Double starts at 0, which is itself a usable percentage, so the value alone cannot
        ''' show whether the percent was set. percentFieldSpecified carries that distinction.
        ''' </summary>
        Private percentField As Double
        
        ''' <summary>
        ''' Starts False, so a new instance sends no percent element even after percent is assigned,
        ''' until this flag is set. When XML is read, the serializer sets it True if a percent
        ''' element was present.
        ''' </summary>
        Private percentFieldSpecified As Boolean
        
        ''' <summary>
        ''' A Nothing string is omitted from the XML. An empty string is still written, as an empty
        ''' comments element.
        ''' </summary>
        Private commentsField As String
        
        Public Property period() As RecordRef
            Get
                Return Me.periodField
            End Get
            Set
                Me.periodField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Setting percent leaves percentSpecified alone. For example, percent = 75 with the flag
        ''' still False serializes with no percent element at all.
        ''' </summary>
        Public Property percent() As Double
            Get
                Return Me.percentField
            End Get
            Set
                Me.percentField = value
            End Set
        End Property
        
        ''' <summary>
        ''' XmlIgnore keeps the flag out of the XML. XmlSerializer matches the name percent plus
        ''' Specified and uses the flag only as the include-or-omit switch for percent.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property percentSpecified() As Boolean
            Get
                Return Me.percentFieldSpecified
            End Get
            Set
                Me.percentFieldSpecified = value
            End Set
        End Property
        
        Public Property comments() As String
            Get
                Return Me.commentsField
            End Get
            Set
                Me.commentsField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:relationships_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class JobResourcesList
        Inherits Object
        
        ''' <summary>
        ''' Nothing and a zero-length array both produce no jobResources elements, so the two look
        ''' the same in the XML.
        ''' </summary>
        Private jobResourcesField() As JobResources
        
        ''' <summary>
        ''' Initialised to True to agree with the DefaultValue on replaceAll. The serializer writes
        ''' the attribute only when the value differs from that default, so only False ever reaches
        ''' the XML.
        ''' </summary>
        Private replaceAllField As Boolean = true
        
        ''' <summary>
        ''' XmlElement on an array writes each entry as its own repeated jobResources element
        ''' directly under the list, with no wrapper element around them.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("jobResources")>  _
        Public Property jobResources() As JobResources()
            Get
                Return Me.jobResourcesField
            End Get
            Set
                Me.jobResourcesField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Being an attribute with default True, replaceAll is absent from a list where it was left
        ''' untouched. Setting it to False makes replaceAll="false" appear on the list element.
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
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:relationships_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class JobResources
        Inherits Object
        
        ''' <summary>
        ''' jobResource, email and role are all reference types with no Specified flag. Any of them
        ''' left Nothing is simply not written, so an entry carries only the members that were set.
        ''' </summary>
        Private jobResourceField As RecordRef
        
        Private emailField As String
        
        ''' <summary>
        ''' RecordRef written as the role element. The class does not check it against jobResource
        ''' or email.
        ''' </summary>
        Private roleField As RecordRef
        
        Public Property jobResource() As RecordRef
            Get
                Return Me.jobResourceField
            End Get
            Set
                Me.jobResourceField = value
            End Set
        End Property
        
        Public Property email() As String
            Get
                Return Me.emailField
            End Get
            Set
                Me.emailField = value
            End Set
        End Property
        
        Public Property role() As RecordRef
            Get
                Return Me.roleField
            End Get
            Set
                Me.roleField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:relationships_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class JobPlStatementList
        Inherits Object
        
        ''' <summary>
        ''' Holds the JobPlStatement entries as given. No per-entry check is made, so duplicates or
        ''' Nothing slots in the array are passed to the serializer unchanged.
        ''' </summary>
        Private jobPlStatementField() As JobPlStatement
        
        ''' <summary>
        ''' Follows the same default-True rule as the other lists: only a False value is written as
        ''' the replaceAll attribute.
        ''' </summary>
        Private replaceAllField As Boolean = true
        
        <System.Xml.Serialization.XmlElementAttribute("jobPlStatement")>  _
        Public Property jobPlStatement() As JobPlStatement()
            Get
                Return Me.jobPlStatementField
            End Get
            Set
                Me.jobPlStatementField = value
            End Set
        End Property
        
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
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:relationships_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class JobAddressbookList
        Inherits Object
        
        ''' <summary>
        ''' Each JobAddressbook entry becomes a repeated addressbook element. Order in the array is
        ''' the order written.
        ''' </summary>
        Private addressbookField() As JobAddressbook
        
        ''' <summary>
        ''' Default True, so the replaceAll attribute is written only when a caller sets this to
        ''' False.
        ''' </summary>
        Private replaceAllField As Boolean = true
        
        <System.Xml.Serialization.XmlElementAttribute("addressbook")>  _
        Public Property addressbook() As JobAddressbook()
            Get
                Return Me.addressbookField
            End Get
            Set
                Me.addressbookField = value
            End Set
        End Property
        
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
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:relationships_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class JobAddressbook
        Inherits Object
        
        ''' <summary>
        ''' defaultShipping, defaultBilling and isResidential are Booleans paired with Specified
        ''' flags. False is both the starting value and a meaningful answer, so only the flag can
        ''' keep an untouched value out of the XML.
        ''' </summary>
        Private defaultShippingField As Boolean
        
        ''' <summary>
        ''' For example, defaultShipping = True with this flag still False sends nothing for
        ''' defaultShipping. Setting both is what writes the value True.
        ''' </summary>
        Private defaultShippingFieldSpecified As Boolean
        
        Private defaultBillingField As Boolean
        
        Private defaultBillingFieldSpecified As Boolean
        
        Private isResidentialField As Boolean
        
        Private isResidentialFieldSpecified As Boolean
        
        Private labelField As String
        
        ''' <summary>
        ''' Written as a child element, not an attribute, since no XmlAttribute is applied here.
        ''' Nothing omits it.
        ''' </summary>
        Private internalIdField As String
        
        ''' <summary>
        ''' Nested as an addressbookAddress element whose contents follow the Address class's own
        ''' mapping. Nothing omits the whole element.
        ''' </summary>
        Private addressbookAddressField As Address
        
        Public Property defaultShipping() As Boolean
            Get
                Return Me.defaultShippingField
            End Get
            Set
                Me.defaultShippingField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Include-or-omit switch for defaultShipping, kept out of the XML itself by XmlIgnore. On
        ''' read, it becomes True when the element is present.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property defaultShippingSpecified() As Boolean
            Get
                Return Me.defaultShippingFieldSpecified
            End Get
            Set
                Me.defaultShippingFieldSpecified = value
            End Set
        End Property
        
        Public Property defaultBilling() As Boolean
            Get
                Return Me.defaultBillingField
            End Get
            Set
                Me.defaultBillingField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Same switch for defaultBilling. Both defaultBilling and this flag must be set for an
        ''' explicit False to be sent.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property defaultBillingSpecified() As Boolean
            Get
                Return Me.defaultBillingFieldSpecified
            End Get
            Set
                Me.defaultBillingFieldSpecified = value
            End Set
        End Property
        
        Public Property isResidential() As Boolean
            Get
                Return Me.isResidentialField
            End Get
            Set
                Me.isResidentialField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Same switch for isResidential. Leaving it False omits isResidential whatever that
        ''' property holds.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property isResidentialSpecified() As Boolean
            Get
                Return Me.isResidentialFieldSpecified
            End Get
            Set
                Me.isResidentialFieldSpecified = value
            End Set
        End Property
        
        Public Property label() As String
            Get
                Return Me.labelField
            End Get
            Set
                Me.labelField = value
            End Set
        End Property
        
        Public Property internalId() As String
            Get
                Return Me.internalIdField
            End Get
            Set
                Me.internalIdField = value
            End Set
        End Property
        
        Public Property addressbookAddress() As Address
            Get
                Return Me.addressbookAddressField
            End Get
            Set
                Me.addressbookAddressField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:relationships_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class JobMilestonesList
        Inherits Object
        
        ''' <summary>
        ''' Milestone entries become repeated milestones elements under the list, with no wrapper
        ''' element.
        ''' </summary>
        Private milestonesField() As JobMilestones
        
        ''' <summary>
        ''' Default True. Only a False value produces a replaceAll attribute in the XML.
        ''' </summary>
        Private replaceAllField As Boolean = true
        
        <System.Xml.Serialization.XmlElementAttribute("milestones")>  _
        Public Property milestones() As JobMilestones()
            Get
                Return Me.milestonesField
            End Get
            Set
                Me.milestonesField = value
            End Set
        End Property
        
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
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:relationships_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class JobCreditCardsList
        Inherits Object
        
        ''' <summary>
        ''' Card entries become repeated creditCards elements under the list. A Nothing array writes
        ''' none.
        ''' </summary>
        Private creditCardsField() As JobCreditCards
        
        ''' <summary>
        ''' Default True. Setting False is the only way the replaceAll attribute is written for this
        ''' list.
        ''' </summary>
        Private replaceAllField As Boolean = true
        
        <System.Xml.Serialization.XmlElementAttribute("creditCards")>  _
        Public Property creditCards() As JobCreditCards()
            Get
                Return Me.creditCardsField
            End Get
            Set
                Me.creditCardsField = value
            End Set
        End Property
        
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
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:relationships_2023_2.lists.webservices.netsuite.com")>  _
    Partial Public Class JobCreditCards
        Inherits Object
        
        ''' <summary>
        ''' Plain string element. No XmlAttribute is applied, so internalId is a child element here
        ''' as well.
        ''' </summary>
        Private internalIdField As String
        
        ''' <summary>
        ''' Kept as whatever string the caller assigns. No format or length check is applied before
        ''' it is written.
        ''' </summary>
        Private ccNumberField As String
        
        ''' <summary>
        ''' XmlSerializer writes a Date as an xs:dateTime value. Its starting value is
        ''' Date.MinValue, so ccExpireDateFieldSpecified, not the value, decides whether it is sent.
        ''' </summary>
        Private ccExpireDateField As Date
        
        ''' <summary>
        ''' False on a new instance, so a card sent without setting this flag carries no
        ''' ccExpireDate even when a date was assigned.
        ''' </summary>
        Private ccExpireDateFieldSpecified As Boolean
        
        Private ccNameField As String
        
        ''' <summary>
        ''' RecordRef written as the paymentMethod element. Nothing omits it.
        ''' </summary>
        Private paymentMethodField As RecordRef
        
        Private ccMemoField As String
        
        ''' <summary>
        ''' A Boolean whose False default would be indistinguishable from "not given" without
        ''' ccDefaultFieldSpecified.
        ''' </summary>
        Private ccDefaultField As Boolean
        
        ''' <summary>
        ''' Reading XML sets this True when a ccDefault element was present, letting a caller tell
        ''' an explicit False from an absent one.
        ''' </summary>
        Private ccDefaultFieldSpecified As Boolean
        
        Private debitCardIssueNoField As String
        
        ''' <summary>
        ''' Date written as xs:dateTime like ccExpireDate, under the same Specified rule.
        ''' </summary>
        Private validFromField As Date
        
        ''' <summary>
        ''' Starts False. validFrom reaches the XML only once this is set True.
        ''' </summary>
        Private validFromFieldSpecified As Boolean
        
        Public Property internalId() As String
            Get
                Return Me.internalIdField
            End Get
            Set
                Me.internalIdField = value
            End Set
        End Property
        
        Public Property ccNumber() As String
            Get
                Return Me.ccNumberField
            End Get
            Set
                Me.ccNumberField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Assigning a date here does not change ccExpireDateSpecified. Both must be set for the
        ''' date to be written.
        ''' </summary>
        Public Property ccExpireDate() As Date
            Get
                Return Me.ccExpireDateField
            End Get
            Set
                Me.ccExpireDateField = value
            End Set
        End Property
        
        ''' <summary>
        ''' XmlIgnore keeps this flag itself out of the XML. The serializer reads it only as the
        ''' switch for ccExpireDate.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property ccExpireDateSpecified() As Boolean
            Get
                Return Me.ccExpireDateFieldSpecified
            End Get
            Set
                Me.ccExpireDateFieldSpecified = value
            End Set
        End Property
        
        Public Property ccName() As String
            Get
                Return Me.ccNameField
            End Get
            Set
                Me.ccNameField = value
            End Set
        End Property
        
        Public Property paymentMethod() As RecordRef
            Get
                Return Me.paymentMethodField
            End Get
            Set
                Me.paymentMethodField = value
            End Set
        End Property
        
        Public Property ccMemo() As String
            Get
                Return Me.ccMemoField
            End Get
            Set
                Me.ccMemoField = value
            End Set
        End Property
        
        Public Property ccDefault() As Boolean
            Get
                Return Me.ccDefaultField
            End Get
            Set
                Me.ccDefaultField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Switch for ccDefault, matched by name. When it is False, ccDefault is omitted even if it
        ''' holds True.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property ccDefaultSpecified() As Boolean
            Get
                Return Me.ccDefaultFieldSpecified
            End Get
            Set
                Me.ccDefaultFieldSpecified = value
            End Set
        End Property
        
        Public Property debitCardIssueNo() As String
            Get
                Return Me.debitCardIssueNoField
            End Get
            Set
                Me.debitCardIssueNoField = value
            End Set
        End Property
        
        Public Property validFrom() As Date
            Get
                Return Me.validFromField
            End Get
            Set
                Me.validFromField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Switch for validFrom. Leaving it False drops validFrom from the output regardless of the
        ''' date held.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property validFromSpecified() As Boolean
            Get
                Return Me.validFromFieldSpecified
            End Get
            Set
                Me.validFromFieldSpecified = value
            End Set
        End Property
    End Class
    
End Namespace
