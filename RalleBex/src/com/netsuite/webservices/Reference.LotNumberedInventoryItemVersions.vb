' Holds a list of lot-numbered inventory item hierarchy versions as XmlSerializer writes it to and
' reads it from SOAP XML. The list class wraps an array of entries and a replaceAll attribute.
' Each entry carries an inclusion flag, two record references and a date range. Each value-type
' member has a Specified flag: a caller must set both the value and its flag for the element to be
' sent, and after reading XML the flag shows whether the element was present.
Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace com.netsuite.webservices

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Public Class LotNumberedInventoryItemHierarchyVersionsList

        ''' <summary>
        ''' The XmlElement attribute sits on an array property, so the entries are written as
        ''' repeated sibling elements with no wrapping element; when the array is Nothing, no
        ''' entries are written.
        ''' </summary>
        Private lotNumberedInventoryItemHierarchyVersionsField() As LotNumberedInventoryItemHierarchyVersions

        ''' <summary>
        ''' Starts as true to match DefaultValue(true) on replaceAll, so XmlSerializer leaves the
        ''' attribute out unless a caller sets it to false, and a reader that finds no attribute
        ''' also gets true.
        ''' </summary>
        Private replaceAllField As Boolean = true

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("lotNumberedInventoryItemHierarchyVersions")>  _
        Public Property lotNumberedInventoryItemHierarchyVersions() As LotNumberedInventoryItemHierarchyVersions()
            Get
                Return Me.lotNumberedInventoryItemHierarchyVersionsField
            End Get
            Set
                Me.lotNumberedInventoryItemHierarchyVersionsField = value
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
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:accounting_2023_2.lists.webservices.netsuite.com")>  _
    Public Class LotNumberedInventoryItemHierarchyVersions

        ''' <summary>
        ''' Written only when isIncludedFieldSpecified is true, because a plain Boolean cannot show
        ''' absence; False on its own looks the same as unset.
        ''' </summary>
        Private isIncludedField As Boolean

        ''' <summary>
        ''' Backs isIncludedSpecified, which XmlSerializer reads to decide whether to write
        ''' isIncluded, and which it sets to true when that element appears in incoming XML.
        ''' </summary>
        Private isIncludedFieldSpecified As Boolean

        ''' <summary>
        ''' This is a reference type, so unlike the dates and the flag it needs no Specified
        ''' partner: Nothing means the element is left out.
        ''' </summary>
        Private hierarchyVersionField As RecordRef

        ''' <summary>
        ''' Defaults to Date.MinValue, and that value is still sent if startDateFieldSpecified is
        ''' set without a date being assigned.
        ''' </summary>
        Private startDateField As Date

        Private startDateFieldSpecified As Boolean

        ''' <summary>
        ''' Paired the same way as startDate: the value is sent only while endDateFieldSpecified is
        ''' true, and nothing here checks that it falls after startDate.
        ''' </summary>
        Private endDateField As Date

        Private endDateFieldSpecified As Boolean

        ''' <summary>
        ''' Like hierarchyVersion, this is left out of the XML while it is Nothing.
        ''' </summary>
        Private hierarchyNodeField As RecordRef

        '''<remarks/>
        Public Property isIncluded() As Boolean
            Get
                Return Me.isIncludedField
            End Get
            Set
                Me.isIncludedField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property isIncludedSpecified() As Boolean
            Get
                Return Me.isIncludedFieldSpecified
            End Get
            Set
                Me.isIncludedFieldSpecified = value
            End Set
        End Property

        '''<remarks/>
        Public Property hierarchyVersion() As RecordRef
            Get
                Return Me.hierarchyVersionField
            End Get
            Set
                Me.hierarchyVersionField = value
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
                ' XmlIgnore keeps this flag itself out of the XML; the serializer links it to
                ' startDate by its Specified name suffix.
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
        Public Property hierarchyNode() As RecordRef
            Get
                Return Me.hierarchyNodeField
            End Get
            Set
                Me.hierarchyNodeField = value
            End Set
        End Property
    End Class

End Namespace
