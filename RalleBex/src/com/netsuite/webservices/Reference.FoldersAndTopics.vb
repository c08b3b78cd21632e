' Declares plain data classes that XmlSerializer maps to and from the XML of a SOAP web service,
' in three schema namespaces: website lists, file cabinet documents and support lists. The classes
' carry no logic; every property just reads or writes a private backing field, and the attributes
' decide the wire shape. Folder and Topic derive from Record and hold RecordRef links, while the
' classes whose names end in List wrap a repeated child element plus a replaceAll flag. Each
' value-typed property is paired with a Specified flag, and callers must set that flag or the
' value is left out of the XML.
Option Strict On
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace com.netsuite.webservices
  
    ''' <summary>
    ''' Wraps the presentation items of a site category: the array holds the children, and
    ''' replaceAll travels as an XML attribute on the same element.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:website_2023_2.lists.webservices.netsuite.com")>  _
    Public Class SiteCategoryPresentationItemList
        
        ''' <summary>
        ''' Null leaves no presentationItem elements in the output. An empty array also writes
        ''' nothing, so the serializer cannot tell the two apart on the wire.
        ''' </summary>
        Private presentationItemField() As PresentationItem
        
        ''' <summary>
        ''' Starts at true to match the DefaultValue on the property. If the attribute is absent
        ''' when reading, the field keeps true, so a missing attribute and replaceAll="true" give
        ''' the same object.
        ''' </summary>
        Private replaceAllField As Boolean = true
        
        ''' <summary>
        ''' XmlElement on an array writes each item as a sibling presentationItem element, with no
        ''' wrapper element around them. For example, two items become two consecutive
        ''' presentationItem elements inside this list's element.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("presentationItem")>  _
        Public Property presentationItem() As PresentationItem()
            Get
                Return Me.presentationItemField
            End Get
            Set
                Me.presentationItemField = value
            End Set
        End Property
        
        ''' <summary>
        ''' XmlSerializer skips an attribute whose value equals its DefaultValue, so replaceAll is
        ''' only written when it is false. Set it to false to send replaceAll="false"; leaving it
        ''' true sends no attribute at all.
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
    
    ''' <summary>
    ''' Holds the per-language translations of a site category, using the same array-plus-replaceAll
    ''' layout as the presentation item list above.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:website_2023_2.lists.webservices.netsuite.com")>  _
    Public Class SiteCategoryTranslationList
        
        Private translationField() As SiteCategoryTranslation
        
        Private replaceAllField As Boolean = true
        
        ''' <summary>
        ''' Items are written as repeated translation elements directly under the list element, in
        ''' array order.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("translation")>  _
        Public Property translation() As SiteCategoryTranslation()
            Get
                Return Me.translationField
            End Get
            Set
                Me.translationField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The DefaultValue here and the field initializer above must stay equal, or a round trip
        ''' would change the value. Only false appears in the XML.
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
    
    ''' <summary>
    ''' One translation entry for a site category: a typed locale plus free-text language, display
    ''' name, descriptions and page title, with every member optional on the wire.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:website_2023_2.lists.webservices.netsuite.com")>  _
    Public Class SiteCategoryTranslation
        
        ''' <summary>
        ''' Language is a value type here, so it cannot be null; without the flag below, its default
        ''' would always be sent.
        ''' </summary>
        Private localeField As Language
        
        ''' <summary>
        ''' Defaults to False, so a new instance omits locale until a caller sets this flag.
        ''' </summary>
        Private localeFieldSpecified As Boolean
        
        Private languageField As String
        
        Private displayNameField As String
        
        Private descriptionField As String
        
        Private storeDetailedDescriptionField As String
        
        Private pageTitleField As String
        
        ''' <summary>
        ''' Setting this property does not set localeSpecified; both must be assigned for a locale
        ''' element to be written.
        ''' </summary>
        Public Property locale() As Language
            Get
                Return Me.localeField
            End Get
            Set
                Me.localeField = value
            End Set
        End Property
        
        ''' <summary>
        ''' XmlIgnore keeps the flag itself off the wire. XmlSerializer reads it by the
        ''' propertyNameSpecified naming rule to decide whether to emit locale, and sets it to true
        ''' when a locale element is read.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property localeSpecified() As Boolean
            Get
                Return Me.localeFieldSpecified
            End Get
            Set
                Me.localeFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' String members need no Specified flag: Nothing omits the element, while an empty string
        ''' writes an empty element.
        ''' </summary>
        Public Property language() As String
            Get
                Return Me.languageField
            End Get
            Set
                Me.languageField = value
            End Set
        End Property
        
        Public Property displayName() As String
            Get
                Return Me.displayNameField
            End Get
            Set
                Me.displayNameField = value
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
        
        Public Property storeDetailedDescription() As String
            Get
                Return Me.storeDetailedDescriptionField
            End Get
            Set
                Me.storeDetailedDescriptionField = value
            End Set
        End Property
        
        Public Property pageTitle() As String
            Get
                Return Me.pageTitleField
            End Get
            Set
                Me.pageTitleField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' A file cabinet folder record, in the filecabinet namespace. Its links to department, group,
    ''' parent, class, location and subsidiary are RecordRef values, and its identity travels in the
    ''' internalId and externalId attributes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:filecabinet_2023_2.documents.webservices.netsuite.com")>  _
    Public Class Folder
        Inherits Record
        
        Private nameField As String
        
        Private departmentField As RecordRef
        
        Private descriptionField As String
        
        ''' <summary>
        ''' Each Boolean below has a matching Specified field, because a Boolean alone cannot
        ''' express "not set" and would otherwise always be written as false.
        ''' </summary>
        Private isInactiveField As Boolean
        
        ''' <summary>
        ''' Stays False until set, so isInactive is left out of a request even when isInactive holds
        ''' True.
        ''' </summary>
        Private isInactiveFieldSpecified As Boolean
        
        Private isPrivateField As Boolean
        
        Private isPrivateFieldSpecified As Boolean
        
        Private bundleableField As Boolean
        
        Private bundleableFieldSpecified As Boolean
        
        Private hideInBundleField As Boolean
        
        Private hideInBundleFieldSpecified As Boolean
        
        Private isOnlineField As Boolean
        
        Private isOnlineFieldSpecified As Boolean
        
        Private groupField As RecordRef
        
        Private parentField As RecordRef
        
        ''' <summary>
        ''' FolderFolderType is value-typed like the Booleans, so it also needs its own Specified
        ''' field to be optional.
        ''' </summary>
        Private folderTypeField As FolderFolderType
        
        Private folderTypeFieldSpecified As Boolean
        
        Private classField As RecordRef
        
        Private locationField As RecordRef
        
        Private subsidiaryField As RecordRef
        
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
        
        Public Property department() As RecordRef
            Get
                Return Me.departmentField
            End Get
            Set
                Me.departmentField = value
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
        ''' Example: isInactive = True with isInactiveSpecified = False writes no isInactive
        ''' element. Setting both to True writes the element with the value true.
        ''' </summary>
        Public Property isInactive() As Boolean
            Get
                Return Me.isInactiveField
            End Get
            Set
                Me.isInactiveField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Marked XmlIgnore so it is only a control flag. It is set automatically when an
        ''' isInactive element is read, which tells a caller whether the response actually contained
        ''' the field.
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
        ''' Like the other Booleans here, it needs isPrivateSpecified = True to be sent. The same
        ''' rule holds for bundleable, hideInBundle and isOnline.
        ''' </summary>
        Public Property isPrivate() As Boolean
            Get
                Return Me.isPrivateField
            End Get
            Set
                Me.isPrivateField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property isPrivateSpecified() As Boolean
            Get
                Return Me.isPrivateFieldSpecified
            End Get
            Set
                Me.isPrivateFieldSpecified = value
            End Set
        End Property
        
        Public Property bundleable() As Boolean
            Get
                Return Me.bundleableField
            End Get
            Set
                Me.bundleableField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property bundleableSpecified() As Boolean
            Get
                Return Me.bundleableFieldSpecified
            End Get
            Set
                Me.bundleableFieldSpecified = value
            End Set
        End Property
        
        Public Property hideInBundle() As Boolean
            Get
                Return Me.hideInBundleField
            End Get
            Set
                Me.hideInBundleField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property hideInBundleSpecified() As Boolean
            Get
                Return Me.hideInBundleFieldSpecified
            End Get
            Set
                Me.hideInBundleFieldSpecified = value
            End Set
        End Property
        
        Public Property isOnline() As Boolean
            Get
                Return Me.isOnlineField
            End Get
            Set
                Me.isOnlineField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property isOnlineSpecified() As Boolean
            Get
                Return Me.isOnlineFieldSpecified
            End Get
            Set
                Me.isOnlineFieldSpecified = value
            End Set
        End Property
        
        Public Property group() As RecordRef
            Get
                Return Me.groupField
            End Get
            Set
                Me.groupField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Holds a reference to the enclosing folder. Nothing leaves the element out, and no check
        ''' against cycles is made here.
        ''' </summary>
        Public Property parent() As RecordRef
            Get
                Return Me.parentField
            End Get
            Set
                Me.parentField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Assign folderTypeSpecified as well, or this value is dropped on serialization.
        ''' </summary>
        Public Property folderType() As FolderFolderType
            Get
                Return Me.folderTypeField
            End Get
            Set
                Me.folderTypeField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property folderTypeSpecified() As Boolean
            Get
                Return Me.folderTypeFieldSpecified
            End Get
            Set
                Me.folderTypeFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' The brackets escape the VB keyword Class. XmlSerializer still names the element after
        ''' the member, class.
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
        
        ''' <summary>
        ''' XmlAttribute puts the id on the folder element itself instead of in a child element;
        ''' Nothing omits the attribute.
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
        ''' Same attribute treatment as internalId; the two ids are independent, and either or both
        ''' may be left as Nothing.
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
    ''' Wraps the versions attached to an issue, in the support namespace, using the same repeated
    ''' element and replaceAll attribute shape as the other list classes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:support_2023_2.lists.webservices.netsuite.com")>  _
    Public Class IssueVersionList
        
        Private issueVersionField() As IssueVersion
        
        Private replaceAllField As Boolean = true
        
        ''' <summary>
        ''' Each IssueVersion becomes its own issueVersion element; a null array writes none.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("issueVersion")>  _
        Public Property issueVersion() As IssueVersion()
            Get
                Return Me.issueVersionField
            End Get
            Set
                Me.issueVersionField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Only false is written, since true equals the declared default and the serializer skips
        ''' it.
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
    
    ''' <summary>
    ''' One version row of an issue: a primary flag plus version and build references.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:support_2023_2.lists.webservices.netsuite.com")>  _
    Public Class IssueVersion
        
        ''' <summary>
        ''' Value-typed, so it is paired with primarySpecified below to become optional.
        ''' </summary>
        Private primaryField As Boolean
        
        Private primaryFieldSpecified As Boolean
        
        Private versionField As RecordRef
        
        Private buildField As RecordRef
        
        Public Property primary() As Boolean
            Get
                Return Me.primaryField
            End Get
            Set
                Me.primaryField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Set to True together with primary to send the flag. After deserialization it shows
        ''' whether primary was present.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property primarySpecified() As Boolean
            Get
                Return Me.primaryFieldSpecified
            End Get
            Set
                Me.primaryFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' RecordRef references are omitted when Nothing, so a row may carry only a version, only a
        ''' build, or both.
        ''' </summary>
        Public Property version() As RecordRef
            Get
                Return Me.versionField
            End Get
            Set
                Me.versionField = value
            End Set
        End Property
        
        Public Property build() As RecordRef
            Get
                Return Me.buildField
            End Get
            Set
                Me.buildField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' List wrapper for the issues related to an issue. IssueRelatedIssues items are written as
    ''' repeated issueRelatedIssues elements.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:support_2023_2.lists.webservices.netsuite.com")>  _
    Public Class IssueRelatedIssuesList
        
        Private issueRelatedIssuesField() As IssueRelatedIssues
        
        ''' <summary>
        ''' Kept at true so it agrees with the DefaultValue below when the attribute is missing from
        ''' input.
        ''' </summary>
        Private replaceAllField As Boolean = true
        
        <System.Xml.Serialization.XmlElementAttribute("issueRelatedIssues")>  _
        Public Property issueRelatedIssues() As IssueRelatedIssues()
            Get
                Return Me.issueRelatedIssuesField
            End Get
            Set
                Me.issueRelatedIssuesField = value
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
    
    ''' <summary>
    ''' A support topic record. It nests a TopicSolutionList for its linked solutions and links
    ''' upward through parentTopic; like Folder, it derives from Record.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:support_2023_2.lists.webservices.netsuite.com")>  _
    Public Class Topic
        Inherits Record
        
        Private titleField As String
        
        Private parentTopicField As RecordRef
        
        Private descriptionField As String
        
        ''' <summary>
        ''' Value-typed, so isInactiveSpecified must be True for this value to reach the XML.
        ''' </summary>
        Private isInactiveField As Boolean
        
        Private isInactiveFieldSpecified As Boolean
        
        Private longDescriptionField As String
        
        ''' <summary>
        ''' Holds the whole list object, not a bare array, so the replaceAll attribute can travel
        ''' with the solutions. Nothing omits the solutionList element entirely.
        ''' </summary>
        Private solutionListField As TopicSolutionList
        
        Private internalIdField As String
        
        Private externalIdField As String
        
        Public Property title() As String
            Get
                Return Me.titleField
            End Get
            Set
                Me.titleField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Nothing omits the element, so a topic is written without a parent unless this is set.
        ''' </summary>
        Public Property parentTopic() As RecordRef
            Get
                Return Me.parentTopicField
            End Get
            Set
                Me.parentTopicField = value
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
        ''' Excluded from the XML itself; it only controls, and after reading reports, whether
        ''' isInactive is present.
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
        
        Public Property longDescription() As String
            Get
                Return Me.longDescriptionField
            End Get
            Set
                Me.longDescriptionField = value
            End Set
        End Property
        
        ''' <summary>
        ''' A caller that appends solutions would set replaceAll to False on this object, since the
        ''' default true is simply left off the wire.
        ''' </summary>
        Public Property solutionList() As TopicSolutionList
            Get
                Return Me.solutionListField
            End Get
            Set
                Me.solutionListField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Written as an attribute on the topic element; Nothing omits it.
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
    ''' Collects TopicSolution rows for a topic: the array holds the rows, and replaceAll rides
    ''' along as an attribute.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:support_2023_2.lists.webservices.netsuite.com")>  _
    Public Class TopicSolutionList
        
        ''' <summary>
        ''' A null array and an empty array both produce no solution elements.
        ''' </summary>
        Private solutionField() As TopicSolution
        
        ''' <summary>
        ''' Starts at true so it matches the DefaultValue below, and an absent attribute round-trips
        ''' unchanged.
        ''' </summary>
        Private replaceAllField As Boolean = true
        
        ''' <summary>
        ''' Each row becomes a solution element directly under solutionList, in array order.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("solution")>  _
        Public Property solution() As TopicSolution()
            Get
                Return Me.solutionField
            End Get
            Set
                Me.solutionField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The serializer writes this attribute only when the value differs from the default true.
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
    
    ''' <summary>
    ''' One link from a topic to a solution record, with an optional message string.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:support_2023_2.lists.webservices.netsuite.com")>  _
    Public Class TopicSolution
        
        Private solutionField As RecordRef
        
        Private messageField As String
        
        ''' <summary>
        ''' A RecordRef pointing at the solution; when it is Nothing, the element is left out.
        ''' </summary>
        Public Property solution() As RecordRef
            Get
                Return Me.solutionField
            End Get
            Set
                Me.solutionField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Nothing omits the message element, while an empty string writes an empty message
        ''' element.
        ''' </summary>
        Public Property message() As String
            Get
                Return Me.messageField
            End Get
            Set
                Me.messageField = value
            End Set
        End Property
    End Class
    
End Namespace
