' Defines two XML-serializable search row types: one carries address columns and the other carries
' time sheet columns. Each column is held as an array of typed search-column objects that
' XmlSerializer fills when reading a SOAP response and reads when writing one. Each public
' property reads or replaces its backing array field with no copying or validation, so callers
' share the array instance the serializer produced. A plain array property with an XmlElement
' attribute becomes a run of repeated sibling elements with no wrapper. customFieldList instead
' becomes one wrapper element of customField items in the core namespace.
Option Strict Off
Option Explicit On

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
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Public Class AddressSearchRowBasic
        Inherits SearchRowBasic
        
        ''' <summary>
        ''' Every backing array stays Nothing until the serializer or a caller assigns it. A row
        ''' that returns a column once holds a one-element array, read as address(0).
        ''' </summary>
        Private addressField() As SearchColumnStringField
        
        Private address1Field() As SearchColumnStringField
        
        Private address2Field() As SearchColumnStringField
        
        Private address3Field() As SearchColumnStringField
        
        Private addresseeField() As SearchColumnStringField
        
        Private attentionField() As SearchColumnStringField
        
        Private cityField() As SearchColumnStringField
        
        ''' <summary>
        ''' Unlike the other address text columns, country uses the enum-select column type, while
        ''' countryCode beside it is a plain string column, so a country can arrive in two different
        ''' shapes.
        ''' </summary>
        Private countryField() As SearchColumnEnumSelectField
        
        Private countryCodeField() As SearchColumnStringField
        
        ''' <summary>
        ''' externalId and internalId use the select column type rather than the string type, so
        ''' code reading them must go through that type's members instead of a text value.
        ''' </summary>
        Private externalIdField() As SearchColumnSelectField
        
        Private internalIdField() As SearchColumnSelectField
        
        ''' <summary>
        ''' override is the only boolean column in this row.
        ''' </summary>
        Private overrideField() As SearchColumnBooleanField
        
        Private phoneField() As SearchColumnStringField
        
        Private stateField() As SearchColumnStringField
        
        Private zipField() As SearchColumnStringField
        
        ''' <summary>
        ''' Holds the custom columns, which are serialized with a wrapper element unlike every fixed
        ''' column above; see the customFieldList property.
        ''' </summary>
        Private customFieldListField() As SearchColumnCustomField
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("address")>  _
        Public Property address() As SearchColumnStringField()
            Get
                ' Returns the stored array itself rather than a copy, so changing one of its
                ' elements changes this row.
                Return Me.addressField
            End Get
            Set
                ' Replaces the whole array. Assigning Nothing means no address element is written
                ' on the next serialization.
                Me.addressField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("address1")>  _
        Public Property address1() As SearchColumnStringField()
            Get
                Return Me.address1Field
            End Get
            Set
                Me.address1Field = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("address2")>  _
        Public Property address2() As SearchColumnStringField()
            Get
                Return Me.address2Field
            End Get
            Set
                Me.address2Field = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("address3")>  _
        Public Property address3() As SearchColumnStringField()
            Get
                Return Me.address3Field
            End Get
            Set
                Me.address3Field = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("addressee")>  _
        Public Property addressee() As SearchColumnStringField()
            Get
                Return Me.addresseeField
            End Get
            Set
                Me.addresseeField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("attention")>  _
        Public Property attention() As SearchColumnStringField()
            Get
                Return Me.attentionField
            End Get
            Set
                Me.attentionField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("city")>  _
        Public Property city() As SearchColumnStringField()
            Get
                Return Me.cityField
            End Get
            Set
                Me.cityField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("country")>  _
        Public Property country() As SearchColumnEnumSelectField()
            Get
                ' The getter hands back enum-select columns, not strings, so comparing countries
                ' needs that type's members.
                Return Me.countryField
            End Get
            Set
                ' Setting country does not touch countryCode; the two columns are kept
                ' independently and nothing here keeps them consistent.
                Me.countryField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("countryCode")>  _
        Public Property countryCode() As SearchColumnStringField()
            Get
                Return Me.countryCodeField
            End Get
            Set
                Me.countryCodeField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("externalId")>  _
        Public Property externalId() As SearchColumnSelectField()
            Get
                Return Me.externalIdField
            End Get
            Set
                Me.externalIdField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("internalId")>  _
        Public Property internalId() As SearchColumnSelectField()
            Get
                Return Me.internalIdField
            End Get
            Set
                Me.internalIdField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("override")>  _
        Public Property override() As SearchColumnBooleanField()
            Get
                ' Returns Nothing when the row carried no override element, which is different
                ' from a boolean column holding false.
                Return Me.overrideField
            End Get
            Set
                Me.overrideField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("phone")>  _
        Public Property phone() As SearchColumnStringField()
            Get
                Return Me.phoneField
            End Get
            Set
                Me.phoneField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("state")>  _
        Public Property state() As SearchColumnStringField()
            Get
                Return Me.stateField
            End Get
            Set
                Me.stateField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("zip")>  _
        Public Property zip() As SearchColumnStringField()
            Get
                Return Me.zipField
            End Get
            Set
                Me.zipField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlArrayItemAttribute("customField", [Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com", IsNullable:=false)>  _
        Public Property customFieldList() As SearchColumnCustomField()
            Get
                ' Because of XmlArrayItem, a row with two custom columns serializes as one
                ' customFieldList element holding two customField children in the core namespace,
                ' not as two sibling elements like the fixed columns.
                Return Me.customFieldListField
            End Get
            Set
                ' With IsNullable set to false, a Nothing entry inside the assigned array is
                ' skipped on output rather than written as an xsi:nil element.
                Me.customFieldListField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Public Class TimeSheetSearchRowBasic
        Inherits SearchRowBasic
        
        ''' <summary>
        ''' Time sheet columns follow the same pattern as the address row: each is an array, Nothing
        ''' until set, mapped to repeated elements of the same name.
        ''' </summary>
        Private approvalStatusField() As SearchColumnSelectField
        
        Private employeeField() As SearchColumnSelectField
        
        ''' <summary>
        ''' endDate and startDate share the date column type. Nothing in this class checks that the
        ''' start falls on or before the end.
        ''' </summary>
        Private endDateField() As SearchColumnDateField
        
        Private externalIdField() As SearchColumnSelectField
        
        ''' <summary>
        ''' id uses the long column type, separate from the select-typed internalId and externalId,
        ''' so a row can carry a numeric id alongside both identifier columns.
        ''' </summary>
        Private idField() As SearchColumnLongField
        
        Private internalIdField() As SearchColumnSelectField
        
        Private startDateField() As SearchColumnDateField
        
        ''' <summary>
        ''' totalHours is a string column, not a numeric one, so summing hours across rows requires
        ''' the caller to parse each value.
        ''' </summary>
        Private totalHoursField() As SearchColumnStringField
        
        Private customFieldListField() As SearchColumnCustomField
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("approvalStatus")>  _
        Public Property approvalStatus() As SearchColumnSelectField()
            Get
                ' approvalStatus is a select column, so its value is read through that type rather
                ' than as text.
                Return Me.approvalStatusField
            End Get
            Set
                Me.approvalStatusField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("employee")>  _
        Public Property employee() As SearchColumnSelectField()
            Get
                Return Me.employeeField
            End Get
            Set
                ' Replaces the employee array wholesale; a row built by hand must assign a new
                ' array to add a column value.
                Me.employeeField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("endDate")>  _
        Public Property endDate() As SearchColumnDateField()
            Get
                Return Me.endDateField
            End Get
            Set
                Me.endDateField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("externalId")>  _
        Public Property externalId() As SearchColumnSelectField()
            Get
                Return Me.externalIdField
            End Get
            Set
                Me.externalIdField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("id")>  _
        Public Property id() As SearchColumnLongField()
            Get
                ' Returns the long-typed id array, or Nothing when the response row had no id
                ' element.
                Return Me.idField
            End Get
            Set
                Me.idField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("internalId")>  _
        Public Property internalId() As SearchColumnSelectField()
            Get
                Return Me.internalIdField
            End Get
            Set
                Me.internalIdField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("startDate")>  _
        Public Property startDate() As SearchColumnDateField()
            Get
                ' Read startDate together with endDate to get the period a row covers, since they
                ' are stored as separate arrays.
                Return Me.startDateField
            End Get
            Set
                Me.startDateField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("totalHours")>  _
        Public Property totalHours() As SearchColumnStringField()
            Get
                ' Any value here comes back as text exactly as the serializer read it.
                Return Me.totalHoursField
            End Get
            Set
                Me.totalHoursField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlArrayItemAttribute("customField", [Namespace]:="urn:core_2023_2.platform.webservices.netsuite.com", IsNullable:=false)>  _
        Public Property customFieldList() As SearchColumnCustomField()
            Get
                ' Serialized the same way as the address row's customFieldList: one wrapper
                ' element of customField items in the core namespace.
                Return Me.customFieldListField
            End Get
            Set
                ' As in the address row, Nothing entries in the assigned array are dropped on
                ' output because IsNullable is false.
                Me.customFieldListField = value
            End Set
        End Property
    End Class
    
End Namespace
