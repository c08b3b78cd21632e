' Defines the XML-serializable data shapes exchanged with a SOAP web service across two urn
' namespaces: a header carrying an application id, governance-limit and deleted-record results,
' the criteria for filtering deleted records, a family of record reference types, and asynchronous
' result wrappers. Each class is a plain holder whose properties read and write a backing field,
' and XmlSerializer attributes alone decide element and attribute names, namespaces and derived
' types on the wire. Value-typed members are paired with an XmlIgnore'd ...Specified flag. That
' flag must be set True before serialization or the value is left out, and after deserialization
' it reports whether the value was present. Result types nest a shared Status that holds
' StatusDetail entries, while references and async results form two inheritance trees whose
' concrete types reach the serializer through XmlInclude.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace com.netsuite.webservices
    
    ''' <summary>
    ''' Serialized under the root element applicationInfo in the messages namespace. As a SoapHeader
    ''' subclass it is the kind of object the System.Web.Services protocol layer writes into the
    ''' SOAP envelope header rather than the body. IsNullable false makes the root element
    ''' non-nillable.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:messages_2023_2.platform.webservices.netsuite.com"),  _
     System.Xml.Serialization.XmlRootAttribute("applicationInfo", [Namespace]:="urn:messages_2023_2.platform.webservices.netsuite.com", IsNullable:=false)>  _
    Public Class ApplicationInfo
        Inherits System.Web.Services.Protocols.SoapHeader
        
        ''' <summary>
        ''' Sole member of the header. Being a String, Nothing simply leaves the applicationId
        ''' element out, so no Specified flag is needed.
        ''' </summary>
        Private applicationIdField As String
        
        '''<remarks/>
        Public Property applicationId() As String
            Get
                Return Me.applicationIdField
            End Get
            Set
                Me.applicationIdField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com")>  _
    Public Class GetIntegrationGovernanceInfoResult
        
        ''' <summary>
        ''' Reference to the shared Status type that the other result classes also use. Nothing here
        ''' means no status element was received or none will be written.
        ''' </summary>
        Private statusField As Status
        
        ''' <summary>
        ''' A Long cannot be Nothing, so 0 alone cannot tell an absent element from a sent zero;
        ''' integrationConcurrencyLimitSpecified exists for that. Example: reading XML with no
        ''' integrationConcurrencyLimit element leaves this at 0 and the flag False, while an
        ''' element containing 0 leaves it at 0 with the flag True.
        ''' </summary>
        Private integrationConcurrencyLimitField As Long
        
        ''' <summary>
        ''' XmlSerializer sets this True when it reads the element and writes the element only when
        ''' it is True. Code that fills this object by hand must set it after assigning the limit.
        ''' </summary>
        Private integrationConcurrencyLimitFieldSpecified As Boolean
        
        ''' <summary>
        ''' Enum value under the same paired-flag rule. An unset enum holds its default (0) value,
        ''' which says nothing about whether limitType was actually present.
        ''' </summary>
        Private limitTypeField As GetIntegrationGovernanceInfoLimitType
        
        Private limitTypeFieldSpecified As Boolean
        
        '''<remarks/>
        Public Property status() As Status
            Get
                Return Me.statusField
            End Get
            Set
                Me.statusField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property integrationConcurrencyLimit() As Long
            Get
                Return Me.integrationConcurrencyLimitField
            End Get
            Set
                Me.integrationConcurrencyLimitField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property integrationConcurrencyLimitSpecified() As Boolean
            Get
                Return Me.integrationConcurrencyLimitFieldSpecified
            End Get
            Set
                ' Setting this False after a value was read makes a later reserialization drop the
                ' limit, even though the getter still returns it.
                Me.integrationConcurrencyLimitFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property limitType() As GetIntegrationGovernanceInfoLimitType
            Get
                Return Me.limitTypeField
            End Get
            Set
                Me.limitTypeField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property limitTypeSpecified() As Boolean
            Get
                Return Me.limitTypeFieldSpecified
            End Get
            Set
                Me.limitTypeFieldSpecified = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com")>  _
    Public Class Status
        
        ''' <summary>
        ''' Flattened array: each StatusDetail is written as its own statusDetail sibling element
        ''' with no wrapper, and reading collects those siblings in document order. When none are
        ''' present the array stays Nothing, so callers should test for Nothing before looping.
        ''' </summary>
        Private statusDetailField() As StatusDetail
        
        ''' <summary>
        ''' isSuccess travels as an XML attribute, not an element. Its Boolean default is ambiguous:
        ''' a status lacking the attribute and one with isSuccess="false" both read as False,
        ''' differing only in isSuccessSpecified (False versus True).
        ''' </summary>
        Private isSuccessField As Boolean
        
        ''' <summary>
        ''' Must be True for the isSuccess attribute to be written at all. Setting isSuccess = True
        ''' while leaving this False produces a status element with no isSuccess attribute.
        ''' </summary>
        Private isSuccessFieldSpecified As Boolean
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("statusDetail")>  _
        Public Property statusDetail() As StatusDetail()
            Get
                Return Me.statusDetailField
            End Get
            Set
                Me.statusDetailField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property isSuccess() As Boolean
            Get
                Return Me.isSuccessField
            End Get
            Set
                Me.isSuccessField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property isSuccessSpecified() As Boolean
            Get
                Return Me.isSuccessFieldSpecified
            End Get
            Set
                Me.isSuccessFieldSpecified = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com")>  _
    Public Class StatusDetail
        
        ''' <summary>
        ''' Element-valued enum paired with codeSpecified. The serializer writes the member's XML
        ''' name as element text, and text matching no member makes deserialization throw rather
        ''' than fall back to a default.
        ''' </summary>
        Private codeField As StatusDetailCodeType
        
        Private codeFieldSpecified As Boolean
        
        ''' <summary>
        ''' Plain String element; Nothing omits it, so a detail can carry a code with no message or
        ''' a message with no code.
        ''' </summary>
        Private messageField As String
        
        ''' <summary>
        ''' Boolean element with its own Specified flag. As with isSuccess, False alone cannot
        ''' distinguish "sent as false" from "not sent".
        ''' </summary>
        Private afterSubmitFailedField As Boolean
        
        Private afterSubmitFailedFieldSpecified As Boolean
        
        ''' <summary>
        ''' Initialized to ERROR to match the DefaultValueAttribute on type. When the value equals
        ''' ERROR the serializer omits the attribute, and when the attribute is absent on read
        ''' nothing is assigned, so this initializer is what restores ERROR. Changing one without
        ''' the other breaks the round trip: an omitted ERROR would read back as whatever the
        ''' initializer holds.
        ''' </summary>
        Private typeField As StatusDetailType = StatusDetailType.ERROR
        
        '''<remarks/>
        Public Property code() As StatusDetailCodeType
            Get
                Return Me.codeField
            End Get
            Set
                Me.codeField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property codeSpecified() As Boolean
            Get
                Return Me.codeFieldSpecified
            End Get
            Set
                Me.codeFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property message() As String
            Get
                Return Me.messageField
            End Get
            Set
                Me.messageField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property afterSubmitFailed() As Boolean
            Get
                Return Me.afterSubmitFailedField
            End Get
            Set
                Me.afterSubmitFailedField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property afterSubmitFailedSpecified() As Boolean
            Get
                Return Me.afterSubmitFailedFieldSpecified
            End Get
            Set
                Me.afterSubmitFailedFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute(),  _
         System.ComponentModel.DefaultValueAttribute(StatusDetailType.ERROR)>  _
        Public Property type() As StatusDetailType
            Get
                ' There is no typeSpecified flag; DefaultValue takes its place in deciding whether
                ' the attribute is emitted, which only happens when type differs from ERROR.
                Return Me.typeField
            End Get
            Set
                Me.typeField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com")>  _
    Public Class GetAccountGovernanceInfoResult
        
        ''' <summary>
        ''' Same shared Status as in the integration result; both governance results keep status as
        ''' an element alongside their numeric limits.
        ''' </summary>
        Private statusField As Status
        
        ''' <summary>
        ''' The two Long limits each have their own Specified flag. Nothing in this class checks how
        ''' accountConcurrencyLimit and unallocatedConcurrencyLimit relate to each other; it stores
        ''' whatever the XML carried.
        ''' </summary>
        Private accountConcurrencyLimitField As Long
        
        Private accountConcurrencyLimitFieldSpecified As Boolean
        
        Private unallocatedConcurrencyLimitField As Long
        
        ''' <summary>
        ''' Example: a response with only accountConcurrencyLimit present reads as
        ''' accountConcurrencyLimitSpecified True and this flag False, with
        ''' unallocatedConcurrencyLimit left at 0.
        ''' </summary>
        Private unallocatedConcurrencyLimitFieldSpecified As Boolean
        
        '''<remarks/>
        Public Property status() As Status
            Get
                Return Me.statusField
            End Get
            Set
                Me.statusField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property accountConcurrencyLimit() As Long
            Get
                Return Me.accountConcurrencyLimitField
            End Get
            Set
                Me.accountConcurrencyLimitField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property accountConcurrencyLimitSpecified() As Boolean
            Get
                Return Me.accountConcurrencyLimitFieldSpecified
            End Get
            Set
                Me.accountConcurrencyLimitFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property unallocatedConcurrencyLimit() As Long
            Get
                Return Me.unallocatedConcurrencyLimitField
            End Get
            Set
                Me.unallocatedConcurrencyLimitField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property unallocatedConcurrencyLimitSpecified() As Boolean
            Get
                Return Me.unallocatedConcurrencyLimitFieldSpecified
            End Get
            Set
                Me.unallocatedConcurrencyLimitFieldSpecified = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com")>  _
    Public Class DeletedRecord
        
        ''' <summary>
        ''' Date is written as xs:dateTime, and its Kind decides the offset: a Utc value gets a Z
        ''' suffix, a Local one the machine's offset, and an Unspecified one none. When the element
        ''' is absent, the value stays Date.MinValue and deletedDateSpecified stays False.
        ''' </summary>
        Private deletedDateField As Date
        
        Private deletedDateFieldSpecified As Boolean
        
        ''' <summary>
        ''' Declared as the MustInherit BaseRef, so the XML element must carry an xsi:type naming
        ''' one of the subclasses listed in BaseRef's XmlInclude attributes. The serializer then
        ''' builds that concrete class, and callers test or cast it with TypeOf to reach internalId
        ''' and the other ids.
        ''' </summary>
        Private recordField As BaseRef
        
        '''<remarks/>
        Public Property deletedDate() As Date
            Get
                Return Me.deletedDateField
            End Get
            Set
                Me.deletedDateField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property deletedDateSpecified() As Boolean
            Get
                Return Me.deletedDateFieldSpecified
            End Get
            Set
                ' Clearing this drops deletedDate from any later serialization, even though the
                ' field keeps its value.
                Me.deletedDateFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property record() As BaseRef
            Get
                Return Me.recordField
            End Get
            Set
                Me.recordField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(InitializeAuxRef)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(InitializeRef)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CustomTransactionRef)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CustomRecordRef)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(RecordRef)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CustomizationRef))>  _
    Public MustInherit Class BaseRef
        
        ''' <summary>
        ''' Only member common to every reference type. It is an element, while the subclasses' ids
        ''' and types are attributes. Because the class is MustInherit, any new subclass must also
        ''' be added to the XmlInclude list, or the serializer throws when it meets that type.
        ''' </summary>
        Private nameField As String
        
        '''<remarks/>
        Public Property name() As String
            Get
                Return Me.nameField
            End Get
            Set
                Me.nameField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com")>  _
    Public Class InitializeAuxRef
        Inherits BaseRef
        
        ''' <summary>
        ''' Attribute-valued enum. typeSpecified must be True for the type attribute to be written;
        ''' otherwise only the string ids and name are sent.
        ''' </summary>
        Private typeField As InitializeAuxRefType
        
        Private typeFieldSpecified As Boolean
        
        ''' <summary>
        ''' internalId, externalId and scriptId are String attributes. Nothing omits the attribute,
        ''' while an empty string writes it with an empty value, so those two states stay distinct
        ''' on the wire.
        ''' </summary>
        Private internalIdField As String
        
        Private externalIdField As String
        
        Private scriptIdField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property type() As InitializeAuxRefType
            Get
                Return Me.typeField
            End Get
            Set
                Me.typeField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property typeSpecified() As Boolean
            Get
                Return Me.typeFieldSpecified
            End Get
            Set
                Me.typeFieldSpecified = value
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
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property scriptId() As String
            Get
                Return Me.scriptIdField
            End Get
            Set
                Me.scriptIdField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com")>  _
    Public Class InitializeRef
        Inherits BaseRef
        
        ''' <summary>
        ''' Same pattern as InitializeAuxRef without scriptId, using its own InitializeRefType enum
        ''' and typeSpecified flag.
        ''' </summary>
        Private typeField As InitializeRefType
        
        Private typeFieldSpecified As Boolean
        
        ''' <summary>
        ''' No rule here requires internalId or externalId to be set; a reference with both Nothing
        ''' serializes with only whichever of type and name are present.
        ''' </summary>
        Private internalIdField As String
        
        Private externalIdField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property type() As InitializeRefType
            Get
                Return Me.typeField
            End Get
            Set
                Me.typeField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property typeSpecified() As Boolean
            Get
                Return Me.typeFieldSpecified
            End Get
            Set
                Me.typeFieldSpecified = value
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
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com")>  _
    Public Class CustomTransactionRef
        Inherits BaseRef
        
        ''' <summary>
        ''' Four String attributes and no Specified flags, since every member is a reference type.
        ''' typeId is carried as free text rather than an enum.
        ''' </summary>
        Private internalIdField As String
        
        Private externalIdField As String
        
        Private typeIdField As String
        
        Private scriptIdField As String
        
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
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property typeId() As String
            Get
                Return Me.typeIdField
            End Get
            Set
                Me.typeIdField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property scriptId() As String
            Get
                Return Me.scriptIdField
            End Get
            Set
                Me.scriptIdField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com")>  _
    Public Class CustomRecordRef
        Inherits BaseRef
        
        ''' <summary>
        ''' Identical member shape to CustomTransactionRef but a distinct XML type name, so only the
        ''' xsi:type on the element tells the two apart when read through a BaseRef property.
        ''' </summary>
        Private internalIdField As String
        
        Private externalIdField As String
        
        Private typeIdField As String
        
        Private scriptIdField As String
        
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
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property typeId() As String
            Get
                Return Me.typeIdField
            End Get
            Set
                Me.typeIdField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property scriptId() As String
            Get
                Return Me.scriptIdField
            End Get
            Set
                Me.scriptIdField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CustomizationRef))>  _
    Public Class RecordRef
        Inherits BaseRef
        
        ''' <summary>
        ''' RecordRef is both a concrete reference and the base of CustomizationRef, which is why it
        ''' repeats the XmlInclude for CustomizationRef. A property typed RecordRef can then hold a
        ''' CustomizationRef and round-trip it through xsi:type.
        ''' </summary>
        Private internalIdField As String
        
        Private externalIdField As String
        
        ''' <summary>
        ''' Example: assigning type but leaving typeSpecified False writes an element with
        ''' internalId="5" and no type attribute. Both must be set for the attribute to appear.
        ''' </summary>
        Private typeField As RecordType
        
        Private typeFieldSpecified As Boolean
        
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
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property type() As RecordType
            Get
                Return Me.typeField
            End Get
            Set
                Me.typeField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property typeSpecified() As Boolean
            Get
                Return Me.typeFieldSpecified
            End Get
            Set
                Me.typeFieldSpecified = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com")>  _
    Public Class CustomizationRef
        Inherits RecordRef
        
        ''' <summary>
        ''' Adds scriptId to the inherited internalId, externalId and type attributes and the name
        ''' element from BaseRef. A serialized CustomizationRef can therefore carry four attributes
        ''' and one element.
        ''' </summary>
        Private scriptIdField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property scriptId() As String
            Get
                Return Me.scriptIdField
            End Get
            Set
                Me.scriptIdField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com")>  _
    Public Class GetDeletedResult
        
        ''' <summary>
        ''' Overall status for the call, separate from the per-record data in deletedRecordList.
        ''' </summary>
        Private statusField As Status
        
        ''' <summary>
        ''' The four paging counters are Integers, each with a Specified flag. The class computes
        ''' none of them from the others or from deletedRecordList; each holds exactly what the XML
        ''' carried, or 0 with its flag False when absent.
        ''' </summary>
        Private totalRecordsField As Integer
        
        Private totalRecordsFieldSpecified As Boolean
        
        Private pageSizeField As Integer
        
        Private pageSizeFieldSpecified As Boolean
        
        Private totalPagesField As Integer
        
        Private totalPagesFieldSpecified As Boolean
        
        ''' <summary>
        ''' Example: a page with pageIndex 2 is indistinguishable from one with no pageIndex only if
        ''' pageIndexSpecified is ignored, since an absent element leaves 0 here.
        ''' </summary>
        Private pageIndexField As Integer
        
        Private pageIndexFieldSpecified As Boolean
        
        ''' <summary>
        ''' Unlike Status.statusDetail, this array is wrapped: XmlArrayItem places the items inside
        ''' a deletedRecordList element, each named deletedRecord. A missing wrapper leaves the
        ''' property Nothing, while an empty wrapper yields a zero-length array.
        ''' </summary>
        Private deletedRecordListField() As DeletedRecord
        
        '''<remarks/>
        Public Property status() As Status
            Get
                Return Me.statusField
            End Get
            Set
                Me.statusField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property totalRecords() As Integer
            Get
                Return Me.totalRecordsField
            End Get
            Set
                Me.totalRecordsField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property totalRecordsSpecified() As Boolean
            Get
                Return Me.totalRecordsFieldSpecified
            End Get
            Set
                Me.totalRecordsFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property pageSize() As Integer
            Get
                Return Me.pageSizeField
            End Get
            Set
                Me.pageSizeField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property pageSizeSpecified() As Boolean
            Get
                Return Me.pageSizeFieldSpecified
            End Get
            Set
                Me.pageSizeFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property totalPages() As Integer
            Get
                Return Me.totalPagesField
            End Get
            Set
                Me.totalPagesField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property totalPagesSpecified() As Boolean
            Get
                Return Me.totalPagesFieldSpecified
            End Get
            Set
                Me.totalPagesFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property pageIndex() As Integer
            Get
                Return Me.pageIndexField
            End Get
            Set
                Me.pageIndexField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property pageIndexSpecified() As Boolean
            Get
                Return Me.pageIndexFieldSpecified
            End Get
            Set
                Me.pageIndexFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlArrayItemAttribute("deletedRecord", IsNullable:=false)>  _
        Public Property deletedRecordList() As DeletedRecord()
            Get
                Return Me.deletedRecordListField
            End Get
            Set
                ' IsNullable false on the items means an array entry of Nothing is skipped when
                ' writing, instead of being emitted as an xsi:nil element.
                Me.deletedRecordListField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com")>  _
    Public Class GetDeletedFilter
        
        ''' <summary>
        ''' Each criterion is an optional object reference, and leaving one Nothing omits that
        ''' element. A filter with only deletedDate set sends just that criterion, and none of the
        ''' three needs a Specified flag.
        ''' </summary>
        Private deletedDateField As SearchDateField
        
        ''' <summary>
        ''' Multi-select criterion whose selected values are plain strings; see
        ''' SearchEnumMultiSelectField for how they are laid out.
        ''' </summary>
        Private typeField As SearchEnumMultiSelectField
        
        Private scriptIdField As SearchStringField
        
        '''<remarks/>
        Public Property deletedDate() As SearchDateField
            Get
                Return Me.deletedDateField
            End Get
            Set
                Me.deletedDateField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property type() As SearchEnumMultiSelectField
            Get
                Return Me.typeField
            End Get
            Set
                Me.typeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property scriptId() As SearchStringField
            Get
                Return Me.scriptIdField
            End Get
            Set
                Me.scriptIdField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com")>  _
    Public Class SearchDateField
        
        ''' <summary>
        ''' Holds two ways to express a date: predefinedSearchValue as a SearchDate enum, or
        ''' explicit dates in searchValue and searchValue2, each with its own Specified flag. The
        ''' class does not enforce which combination is valid; every member whose flag is True gets
        ''' written.
        ''' </summary>
        Private predefinedSearchValueField As SearchDate
        
        Private predefinedSearchValueFieldSpecified As Boolean
        
        ''' <summary>
        ''' Example: setting searchValue to a date but not searchValueSpecified serializes this
        ''' field with no date at all, carrying only the operator attribute if operatorSpecified is
        ''' True.
        ''' </summary>
        Private searchValueField As Date
        
        Private searchValueFieldSpecified As Boolean
        
        ''' <summary>
        ''' Second explicit date, gated independently by searchValue2Specified, so it can be sent
        ''' with or without the first.
        ''' </summary>
        Private searchValue2Field As Date
        
        Private searchValue2FieldSpecified As Boolean
        
        ''' <summary>
        ''' The property is bracketed because Operator is a Visual Basic keyword; the XML attribute
        ''' is still named operator. Its Specified flag gates the attribute exactly as the other
        ''' flags gate elements.
        ''' </summary>
        Private operatorField As SearchDateFieldOperator
        
        Private operatorFieldSpecified As Boolean
        
        '''<remarks/>
        Public Property predefinedSearchValue() As SearchDate
            Get
                Return Me.predefinedSearchValueField
            End Get
            Set
                Me.predefinedSearchValueField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property predefinedSearchValueSpecified() As Boolean
            Get
                Return Me.predefinedSearchValueFieldSpecified
            End Get
            Set
                Me.predefinedSearchValueFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property searchValue() As Date
            Get
                Return Me.searchValueField
            End Get
            Set
                Me.searchValueField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property searchValueSpecified() As Boolean
            Get
                Return Me.searchValueFieldSpecified
            End Get
            Set
                Me.searchValueFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property searchValue2() As Date
            Get
                Return Me.searchValue2Field
            End Get
            Set
                Me.searchValue2Field = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property searchValue2Specified() As Boolean
            Get
                Return Me.searchValue2FieldSpecified
            End Get
            Set
                Me.searchValue2FieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property [operator]() As SearchDateFieldOperator
            Get
                Return Me.operatorField
            End Get
            Set
                Me.operatorField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property operatorSpecified() As Boolean
            Get
                Return Me.operatorFieldSpecified
            End Get
            Set
                Me.operatorFieldSpecified = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com")>  _
    Public Class SearchEnumMultiSelectField
        
        ''' <summary>
        ''' Flattened String array: each value becomes its own searchValue element with no wrapper,
        ''' in array order. The strings are sent as given, and this class does not check them
        ''' against anything.
        ''' </summary>
        Private searchValueField() As String
        
        ''' <summary>
        ''' Attribute enum with an operatorSpecified gate, the same as in the other search field
        ''' types.
        ''' </summary>
        Private operatorField As SearchEnumMultiSelectFieldOperator
        
        Private operatorFieldSpecified As Boolean
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("searchValue")>  _
        Public Property searchValue() As String()
            Get
                Return Me.searchValueField
            End Get
            Set
                Me.searchValueField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property [operator]() As SearchEnumMultiSelectFieldOperator
            Get
                Return Me.operatorField
            End Get
            Set
                Me.operatorField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property operatorSpecified() As Boolean
            Get
                Return Me.operatorFieldSpecified
            End Get
            Set
                Me.operatorFieldSpecified = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com")>  _
    Public Class SearchStringField
        
        ''' <summary>
        ''' Single String element; Nothing omits it, so a SearchStringField may carry only an
        ''' operator.
        ''' </summary>
        Private searchValueField As String
        
        ''' <summary>
        ''' The operator attribute is written only when operatorSpecified is True, independent of
        ''' whether searchValue is set.
        ''' </summary>
        Private operatorField As SearchStringFieldOperator
        
        Private operatorFieldSpecified As Boolean
        
        '''<remarks/>
        Public Property searchValue() As String
            Get
                Return Me.searchValueField
            End Get
            Set
                Me.searchValueField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property [operator]() As SearchStringFieldOperator
            Get
                Return Me.operatorField
            End Get
            Set
                Me.operatorField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property operatorSpecified() As Boolean
            Get
                Return Me.operatorFieldSpecified
            End Get
            Set
                Me.operatorFieldSpecified = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:messages_2023_2.platform.webservices.netsuite.com"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(AsyncInitializeListResult)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(AsyncSearchResult)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(AsyncGetListResult)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(AsyncDeleteListResult)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(AsyncUpsertListResult)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(AsyncUpdateListResult)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(AsyncAddListResult))>  _
    Public MustInherit Class AsyncResult
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:messages_2023_2.platform.webservices.netsuite.com")>  _
    Public Class AsyncInitializeListResult
        Inherits AsyncResult
        
        ''' <summary>
        ''' Carries a ReadResponseList. The AsyncResult base is an empty MustInherit type whose
        ''' seven XmlInclude entries let a property typed AsyncResult deserialize into whichever
        ''' subclass the xsi:type names.
        ''' </summary>
        Private readResponseListField As ReadResponseList
        
        '''<remarks/>
        Public Property readResponseList() As ReadResponseList
            Get
                Return Me.readResponseListField
            End Get
            Set
                Me.readResponseListField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:messages_2023_2.platform.webservices.netsuite.com")>  _
    Public Class ReadResponseList
        
        ''' <summary>
        ''' The XmlElement attribute forces status into the core namespace, even though this type
        ''' lives in the messages namespace. Dropping that Namespace argument would put the element
        ''' in the messages namespace, and it would stop matching a status element that arrives in
        ''' core.
        ''' </summary>
        Private statusField As Status
        
        ''' <summary>
        ''' One ReadResponse per readResponse sibling element, in document order, with no wrapper.
        ''' Each item carries its own Status, so the list-level status and the per-item statuses are
        ''' read and checked separately.
        ''' </summary>
        Private readResponseField() As ReadResponse
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute([Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com")>  _
        Public Property status() As Status
            Get
                Return Me.statusField
            End Get
            Set
                Me.statusField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("readResponse")>  _
        Public Property readResponse() As ReadResponse()
            Get
                Return Me.readResponseField
            End Get
            Set
                Me.readResponseField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:messages_2023_2.platform.webservices.netsuite.com")>  _
    Public Class ReadResponse
        
        ''' <summary>
        ''' The status element is placed in the core namespace for the same reason as in
        ''' ReadResponseList.
        ''' </summary>
        Private statusField As Status
        
        ''' <summary>
        ''' record is typed Record and has no Namespace override, so it is read and written in this
        ''' type's messages namespace, unlike the status beside it.
        ''' </summary>
        Private recordField As Record
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute([Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com")>  _
        Public Property status() As Status
            Get
                Return Me.statusField
            End Get
            Set
                Me.statusField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property record() As Record
            Get
                Return Me.recordField
            End Get
            Set
                Me.recordField = value
            End Set
        End Property
    End Class
    
End Namespace
